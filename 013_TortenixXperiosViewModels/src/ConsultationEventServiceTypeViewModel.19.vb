' Exposes read-only display properties for one study field group and a set of teacher fields,
' reading values through the lookup objects Study_StudyLK and TeacherID_TeacherLK. Each field has
' up to four properties: the raw value, formatted text for dates, a label, and a visibility flag.
' Value getters return fixed placeholders while Bootstrapper.IsDesignMode is True, and otherwise
' read through the null-conditional operator, so a missing lookup gives Nothing (or False for
' Boolean fields). Label and formatted getters first ask a User hook and use their own fallback
' only when the hook returns False. Visibility getters let UserCodeCheckVisibility decide, falling
' back on ViewMode only when it returns Notspecified.
Imports Tortenix.Xperios.Core

Partial Public Class ConsultationEventServiceTypeViewModel


#Region " Properties "

    ''' <summary>
    ''' Has no value property of its own in this group; visibility depends only on the hook result
    ''' and never on field content.
    ''' </summary>
    Public ReadOnly Property Study_OfferInstallments_Visible() As Boolean
        Get
            ' The hook result is the first authority: Hide and Show are final, and ViewMode is
            ' consulted only for Notspecified.
            Select Case UserCodeCheckVisibility("Study_OfferInstallments")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Both ViewMode branches return True, so Notspecified always makes this field
                ' visible, in add mode and in every other mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select ViewMode
                        Case EntityViewModeEnum.AddMode
                            Return True
                        Case Else
                            Return True
                    End Select
                ' Any enum value other than Hide, Show or Notspecified hides the field, so a new
                ' enum member defaults to hidden.
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region
#Region " Properties "

    ''' <summary>
    ''' The attribute's arguments name tblStudy, column Tags and MaxLength 4000; this getter does
    ''' not enforce that length and returns the stored text unchanged.
    ''' </summary>
    <VSEditor("tblStudy", "Tags", MaxLength:=4000)>
    Public ReadOnly Property Study_Tags() As String
        Get
            ' In design mode a fixed non-empty placeholder is returned, so a designer surface has
            ' text to show without a loaded study.
            If Bootstrapper.IsDesignMode = True Then
                Return "(Tags Value)"
            Else
                ' When Study_StudyLK is Nothing, the ?. operator short-circuits and the property
                ' returns Nothing instead of throwing.
                Return Study_StudyLK?.Tags
            End If
        End Get
    End Property

    ''' <summary>
    ''' A hook that returns True decides the label text, including an empty label; only a False
    ''' result triggers the language lookup.
    ''' </summary>
    Public ReadOnly Property Study_Tags_Label() As String
        Get
            Dim LabelVar As String = ""
            ' LabelVar starts as an empty string, so if the hook returns True without setting it,
            ' the label shown is empty.
            If UserGetLabelDsc("Study_Tags", LabelVar) = False Then
                ' The first argument is the language key and the second the default text passed
                ' with it.
                LabelVar = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return LabelVar
        End Get
    End Property

    ''' <summary>
    ''' Unlike Study_OfferInstallments_Visible, add mode here depends on whether Study_Tags has
    ''' content.
    ''' </summary>
    Public ReadOnly Property Study_Tags_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Study_Tags")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select ViewMode
                        Case EntityViewModeEnum.AddMode
                            ' VB's = treats Nothing as equal to "", so both a missing study lookup
                            ' and an empty Tags value hide the field in add mode; in design mode
                            ' the placeholder text keeps it visible.
                            If Me.Study_Tags = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region
#Region " Properties "

    ''' <summary>
    ''' Same label pattern as Study_Tags_Label, keyed "Study_Archive" with fallback key and text
    ''' "Archive".
    ''' </summary>
    Public ReadOnly Property Study_Archive_Label() As String
        Get
            Dim LabelVar As String = ""
            If UserGetLabelDsc("Study_Archive", LabelVar) = False Then
                LabelVar = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return LabelVar
        End Get
    End Property

    ''' <summary>
    ''' As with the installments flag, both ViewMode branches return True, so Notspecified always
    ''' shows this field.
    ''' </summary>
    Public ReadOnly Property Study_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Study_Archive")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select ViewMode
                        Case EntityViewModeEnum.AddMode
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region
#Region " Properties "

    ''' <summary>
    ''' The value comes from the teacher lookup; the attribute names tblTeacher and column
    ''' DateStarted and carries no MaxLength because the value is a date.
    ''' </summary>
    <VSEditor("tblTeacher", "DateStarted")>
    Public ReadOnly Property TeacherID_DateStarted() As Nullable(Of DateTime)
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' CDate parses the literal using the current culture, and the result is wrapped so
                ' design mode always yields a Nullable with HasValue True.
                Return New Nullable(Of DateTime)(CDate("01-Jan-2000"))
            Else
                ' A missing teacher lookup yields an empty Nullable(Of DateTime), which the
                ' formatted and visibility getters test with HasValue.
                Return TeacherID_TeacherLK?.DateStarted
            End If
        End Get
    End Property

    ''' <summary>
    ''' Produces the display text for DateStarted: the hook's text when it returns True, otherwise a
    ''' culture-formatted date, otherwise an empty string.
    ''' </summary>
    Public ReadOnly Property TeacherID_DateStarted_Formatted() As String
        Get
            Dim LabelVar As String = ""
            ' Whatever LabelVar holds after the hook returns True is returned as-is, even if it is
            ' empty.
            If UserGetFormattedValue("TeacherID_DateStarted", LabelVar) = False Then
                ' Reading TeacherID_DateStarted runs its getter again, so the HasValue test and
                ' the formatting step each read the lookup separately.
                If TeacherID_DateStarted.HasValue Then
                    ' The format gives a two-digit day, the month abbreviation from
                    ' CurrentUICulture and a two-digit year, separated by hyphens, so the month
                    ' name follows the UI language and not the formatting culture.
                    LabelVar = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DateStarted)
                End If
            End If
            ' With no hook result and no date, the empty string from the declaration is returned
            ' instead of Nothing.
            Return LabelVar
        End Get
    End Property

    ''' <summary>
    ''' Label key "TeacherID_DateStarted" goes to the hook; the fallback language key is
    ''' "DateStarted", with default text "Date Started".
    ''' </summary>
    Public ReadOnly Property TeacherID_DateStarted_Label() As String
        Get
            Dim LabelVar As String = ""
            If UserGetLabelDsc("TeacherID_DateStarted", LabelVar) = False Then
                LabelVar = XperiosLanguage.GetLanguageString("DateStarted", "Date Started")
            End If
            Return LabelVar
        End Get
    End Property

    ''' <summary>
    ''' For nullable dates, add mode shows the field only when a value exists; in every other view
    ''' mode it is shown even when empty.
    ''' </summary>
    Public ReadOnly Property TeacherID_DateStarted_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_DateStarted")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select ViewMode
                        Case EntityViewModeEnum.AddMode
                            ' A missing teacher lookup gives an empty Nullable here, so the field
                            ' is hidden in add mode; the design-mode placeholder always has a
                            ' value and keeps it visible.
                            If Not Me.TeacherID_DateStarted.HasValue Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region
#Region " Properties "

    ''' <summary>
    ''' Follows the same value pattern as DateStarted, mapped to column DateFinished of tblTeacher.
    ''' </summary>
    <VSEditor("tblTeacher", "DateFinished")>
    Public ReadOnly Property TeacherID_DateFinished() As Nullable(Of DateTime)
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return New Nullable(Of DateTime)(CDate("01-Jan-2000"))
            Else
                Return TeacherID_TeacherLK?.DateFinished
            End If
        End Get
    End Property

    ''' <summary>
    ''' The hook gets first say; the fallback uses the same dd-MMM-yy pattern and CurrentUICulture
    ''' as the other date fields, so all teacher dates display alike.
    ''' </summary>
    Public ReadOnly Property TeacherID_DateFinished_Formatted() As String
        Get
            Dim LabelVar As String = ""
            If UserGetFormattedValue("TeacherID_DateFinished", LabelVar) = False Then
                If TeacherID_DateFinished.HasValue Then
                    ' Only reached when DateFinished has a value, so the format never receives an
                    ' empty Nullable.
                    LabelVar = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DateFinished)
                End If
            End If
            Return LabelVar
        End Get
    End Property

    Public ReadOnly Property TeacherID_DateFinished_Label() As String
        Get
            Dim LabelVar As String = ""
            If UserGetLabelDsc("TeacherID_DateFinished", LabelVar) = False Then
                LabelVar = XperiosLanguage.GetLanguageString("DateFinished", "Date Finished")
            End If
            Return LabelVar
        End Get
    End Property

    ''' <summary>
    ''' Hook Hide or Show is final; for Notspecified, add mode requires a DateFinished value and
    ''' other modes always show it.
    ''' </summary>
    Public ReadOnly Property TeacherID_DateFinished_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_DateFinished")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select ViewMode
                        Case EntityViewModeEnum.AddMode
                            If Not Me.TeacherID_DateFinished.HasValue Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region
#Region " Properties "

    ''' <summary>
    ''' Text value with MaxLength 20 in the attribute; the getter returns whatever the lookup holds
    ''' without trimming or truncating.
    ''' </summary>
    <VSEditor("tblTeacher", "PayReference", MaxLength:=20)>
    Public ReadOnly Property TeacherID_PayReference() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(PayReference Value)"
            Else
                ' Returns Nothing, not "", when the teacher lookup is missing; callers comparing
                ' with = still treat this as empty because of VB string semantics.
                Return TeacherID_TeacherLK?.PayReference
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hook key "TeacherID_PayReference"; fallback language key "PayReference" with default text
    ''' "Pay Reference".
    ''' </summary>
    Public ReadOnly Property TeacherID_PayReference_Label() As String
        Get
            Dim LabelVar As String = ""
            If UserGetLabelDsc("TeacherID_PayReference", LabelVar) = False Then
                LabelVar = XperiosLanguage.GetLanguageString("PayReference", "Pay Reference")
            End If
            Return LabelVar
        End Get
    End Property

    Public ReadOnly Property TeacherID_PayReference_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_PayReference")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select ViewMode
                        Case EntityViewModeEnum.AddMode
                            ' An empty or missing pay reference hides the field in add mode; any
                            ' non-empty text, even whitespace, shows it.
                            If Me.TeacherID_PayReference = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region
#Region " Properties "

    ''' <summary>
    ''' Date field mapped to column DOB; design mode returns the same fixed parsed date as the other
    ''' date fields.
    ''' </summary>
    <VSEditor("tblTeacher", "DOB")>
    Public ReadOnly Property TeacherID_DOB() As Nullable(Of DateTime)
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return New Nullable(Of DateTime)(CDate("01-Jan-2000"))
            Else
                Return TeacherID_TeacherLK?.DOB
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the other formatted dates: the hook's text when it returns True, otherwise the
    ''' formatted date, otherwise "".
    ''' </summary>
    Public ReadOnly Property TeacherID_DOB_Formatted() As String
        Get
            Dim LabelVar As String = ""
            If UserGetFormattedValue("TeacherID_DOB", LabelVar) = False Then
                If TeacherID_DOB.HasValue Then
                    ' CurrentUICulture is read on each call, so a change of UI culture on the
                    ' thread changes later output without reloading the data.
                    LabelVar = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DOB)
                End If
            End If
            Return LabelVar
        End Get
    End Property

    ''' <summary>
    ''' The fallback text is the same as the key, "DOB", so the language lookup gets no expanded
    ''' default.
    ''' </summary>
    Public ReadOnly Property TeacherID_DOB_Label() As String
        Get
            Dim LabelVar As String = ""
            If UserGetLabelDsc("TeacherID_DOB", LabelVar) = False Then
                LabelVar = XperiosLanguage.GetLanguageString("DOB", "DOB")
            End If
            Return LabelVar
        End Get
    End Property

    Public ReadOnly Property TeacherID_DOB_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_DOB")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select ViewMode
                        Case EntityViewModeEnum.AddMode
                            ' Add mode hides DOB when the Nullable is empty, which includes the
                            ' case where no teacher lookup is loaded.
                            If Not Me.TeacherID_DOB.HasValue Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region
#Region " Properties "

    ''' <summary>
    ''' Boolean field: design mode returns False instead of a placeholder, since a Boolean has no
    ''' text placeholder.
    ''' </summary>
    <VSEditor("tblTeacher", "QualifiedTeacher")>
    Public ReadOnly Property TeacherID_QualifiedTeacher() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                ' The ?. access yields a Nullable Boolean; If(..., False) turns a missing lookup
                ' into False, so the property never returns Nothing.
                Return If(TeacherID_TeacherLK?.QualifiedTeacher, False)
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_QualifiedTeacher_Label() As String
        Get
            Dim LabelVar As String = ""
            If UserGetLabelDsc("TeacherID_QualifiedTeacher", LabelVar) = False Then
                LabelVar = XperiosLanguage.GetLanguageString("QualifiedTeacher", "Qualified Teacher")
            End If
            Return LabelVar
        End Get
    End Property

    ''' <summary>
    ''' Because a Boolean always has a value, no content test is made: both ViewMode branches return
    ''' True under Notspecified.
    ''' </summary>
    Public ReadOnly Property TeacherID_QualifiedTeacher_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_QualifiedTeacher")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select ViewMode
                        Case EntityViewModeEnum.AddMode
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region
#Region " Properties "

    ''' <summary>
    ''' Text field with MaxLength 12 in the attribute; design mode returns a bracketed placeholder
    ''' that is non-empty.
    ''' </summary>
    <VSEditor("tblTeacher", "DfEENo", MaxLength:=12)>
    Public ReadOnly Property TeacherID_DfEENo() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(DfEENo Value)"
            Else
                ' Null-conditional read; Nothing when no teacher lookup is loaded.
                Return TeacherID_TeacherLK?.DfEENo
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_DfEENo_Label() As String
        Get
            Dim LabelVar As String = ""
            If UserGetLabelDsc("TeacherID_DfEENo", LabelVar) = False Then
                ' The default text passed to the language lookup is "Df EENo", built by spacing
                ' the key, not a separate wording.
                LabelVar = XperiosLanguage.GetLanguageString("DfEENo", "Df EENo")
            End If
            Return LabelVar
        End Get
    End Property

    Public ReadOnly Property TeacherID_DfEENo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_DfEENo")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select ViewMode
                        Case EntityViewModeEnum.AddMode
                            ' Under Notspecified in add mode, a missing lookup or empty DfEENo
                            ' hides the field, since VB's = treats Nothing and "" as equal.
                            If Me.TeacherID_DfEENo = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region
#Region " Properties "

    ''' <summary>
    ''' Text field mapped to TravelBase with MaxLength 30 in the attribute.
    ''' </summary>
    <VSEditor("tblTeacher", "TravelBase", MaxLength:=30)>
    Public ReadOnly Property TeacherID_TravelBase() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(TravelBase Value)"
            Else
                Return TeacherID_TeacherLK?.TravelBase
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hook key "TeacherID_TravelBase"; fallback key "TravelBase", default text "Travel Base".
    ''' </summary>
    Public ReadOnly Property TeacherID_TravelBase_Label() As String
        Get
            Dim LabelVar As String = ""
            If UserGetLabelDsc("TeacherID_TravelBase", LabelVar) = False Then
                LabelVar = XperiosLanguage.GetLanguageString("TravelBase", "Travel Base")
            End If
            Return LabelVar
        End Get
    End Property

    Public ReadOnly Property TeacherID_TravelBase_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_TravelBase")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select ViewMode
                        Case EntityViewModeEnum.AddMode
                            ' Same empty-text rule as the other string fields: add mode shows
                            ' TravelBase only when it holds text.
                            If Me.TeacherID_TravelBase = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region
#Region " Properties "

    ''' <summary>
    ''' Guid reference field, exposed as a raw Nullable(Of Guid) with no formatted text property in
    ''' this group.
    ''' </summary>
    <VSEditor("tblTeacher", "Area")>
    Public ReadOnly Property TeacherID_Area() As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Design mode returns a Nullable wrapping a fixed parsed Guid, so HasValue is True
                ' and add-mode visibility passes.
                Return New Nullable(Of Guid)(System.Guid.Parse("00000000-0000-0000-0000-000000000000"))
            Else
                ' Returns an empty Nullable when the teacher lookup is missing or its Area has no
                ' value.
                Return TeacherID_TeacherLK?.Area
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_Area_Label() As String
        Get
            Dim LabelVar As String = ""
            If UserGetLabelDsc("TeacherID_Area", LabelVar) = False Then
                LabelVar = XperiosLanguage.GetLanguageString("Area", "Area")
            End If
            Return LabelVar
        End Get
    End Property

    Public ReadOnly Property TeacherID_Area_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_Area")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select ViewMode
                        Case EntityViewModeEnum.AddMode
                            ' Visibility tests only HasValue, so any stored Guid, whatever its
                            ' value, counts as present and shows the field in add mode.
                            If Not Me.TeacherID_Area.HasValue Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region
#Region " Properties "

    ''' <summary>
    ''' Guid reference field mapped to column Faculty, following the same pattern as Area.
    ''' </summary>
    <VSEditor("tblTeacher", "Faculty")>
    Public ReadOnly Property TeacherID_Faculty() As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Same fixed design-mode Guid as Area and LineManager.
                Return New Nullable(Of Guid)(System.Guid.Parse("00000000-0000-0000-0000-000000000000"))
            Else
                Return TeacherID_TeacherLK?.Faculty
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_Faculty_Label() As String
        Get
            Dim LabelVar As String = ""
            If UserGetLabelDsc("TeacherID_Faculty", LabelVar) = False Then
                LabelVar = XperiosLanguage.GetLanguageString("Faculty", "Faculty")
            End If
            Return LabelVar
        End Get
    End Property

    Public ReadOnly Property TeacherID_Faculty_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_Faculty")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select ViewMode
                        Case EntityViewModeEnum.AddMode
                            ' Add mode hides Faculty only when the Nullable has no value.
                            If Not Me.TeacherID_Faculty.HasValue Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region
#Region " Properties "

    ''' <summary>
    ''' Guid reference field mapped to column LineManager, following the same pattern as Area and
    ''' Faculty.
    ''' </summary>
    <VSEditor("tblTeacher", "LineManager")>
    Public ReadOnly Property TeacherID_LineManager() As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return New Nullable(Of Guid)(System.Guid.Parse("00000000-0000-0000-0000-000000000000"))
            Else
                ' A missing teacher lookup gives an empty Nullable, which hides the field in add
                ' mode under Notspecified.
                Return TeacherID_TeacherLK?.LineManager
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_LineManager_Label() As String
        Get
            Dim LabelVar As String = ""
            If UserGetLabelDsc("TeacherID_LineManager", LabelVar) = False Then
                LabelVar = XperiosLanguage.GetLanguageString("LineManager", "Line Manager")
            End If
            Return LabelVar
        End Get
    End Property

    Public ReadOnly Property TeacherID_LineManager_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_LineManager")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select ViewMode
                        Case EntityViewModeEnum.AddMode
                            ' HasValue is the only test; no lookup of the referenced record is
                            ' made to decide visibility.
                            If Not Me.TeacherID_LineManager.HasValue Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region
#Region " Properties "

    ''' <summary>
    ''' Long text field with MaxLength 1000 in the attribute; the getter passes the stored text
    ''' through unchanged.
    ''' </summary>
    <VSEditor("tblTeacher", "TeacherQualification", MaxLength:=1000)>
    Public ReadOnly Property TeacherID_TeacherQualification() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(TeacherQualification Value)"
            Else
                Return TeacherID_TeacherLK?.TeacherQualification
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_TeacherQualification_Label() As String
        Get
            Dim LabelVar As String = ""
            If UserGetLabelDsc("TeacherID_TeacherQualification", LabelVar) = False Then
                ' Hook key "TeacherID_TeacherQualification"; fallback key "TeacherQualification",
                ' default "Teacher Qualification".
                LabelVar = XperiosLanguage.GetLanguageString("TeacherQualification", "Teacher Qualification")
            End If
            Return LabelVar
        End Get
    End Property

    Public ReadOnly Property TeacherID_TeacherQualification_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_TeacherQualification")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select ViewMode
                        Case EntityViewModeEnum.AddMode
                            ' In add mode an empty or missing qualification hides the field; other
                            ' view modes show it regardless.
                            If Me.TeacherID_TeacherQualification = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region
#Region " Properties "

    ''' <summary>
    ''' Largest text field here, with MaxLength 10000 in the attribute; design mode shows a short
    ''' bracketed placeholder instead.
    ''' </summary>
    <VSEditor("tblTeacher", "BioText", MaxLength:=10000)>
    Public ReadOnly Property TeacherID_BioText() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(BioText Value)"
            Else
                ' Returns Nothing when no teacher lookup is loaded.
                Return TeacherID_TeacherLK?.BioText
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_BioText_Label() As String
        Get
            Dim LabelVar As String = ""
            If UserGetLabelDsc("TeacherID_BioText", LabelVar) = False Then
                LabelVar = XperiosLanguage.GetLanguageString("BioText", "Bio Text")
            End If
            Return LabelVar
        End Get
    End Property

    Public ReadOnly Property TeacherID_BioText_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_BioText")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select ViewMode
                        Case EntityViewModeEnum.AddMode
                            ' Same empty-string test as the other text fields, so an unloaded
                            ' lookup hides BioText in add mode.
                            If Me.TeacherID_BioText = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region
#Region " Properties "

    ''' <summary>
    ''' Boolean field with the same False default in design mode and for a missing lookup as
    ''' QualifiedTeacher.
    ''' </summary>
    <VSEditor("tblTeacher", "VisionModerator")>
    Public ReadOnly Property TeacherID_VisionModerator() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                ' A missing teacher lookup gives Nothing, which the If operator turns into False.
                Return If(TeacherID_TeacherLK?.VisionModerator, False)
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_VisionModerator_Label() As String
        Get
            Dim LabelVar As String = ""
            If UserGetLabelDsc("TeacherID_VisionModerator", LabelVar) = False Then
                LabelVar = XperiosLanguage.GetLanguageString("VisionModerator", "Vision Moderator")
            End If
            Return LabelVar
        End Get
    End Property

    Public ReadOnly Property TeacherID_VisionModerator_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_VisionModerator")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select ViewMode
                        Case EntityViewModeEnum.AddMode
                            ' No value test: a Boolean field stays visible under Notspecified in
                            ' add mode whether it is True or False.
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region
#Region " Properties "

    ''' <summary>
    ''' Boolean field following the same pattern as VisionModerator.
    ''' </summary>
    <VSEditor("tblTeacher", "VisionAdministrator")>
    Public ReadOnly Property TeacherID_VisionAdministrator() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                ' Coalesces a missing lookup to False, so False cannot tell an unset flag from a
                ' missing teacher.
                Return If(TeacherID_TeacherLK?.VisionAdministrator, False)
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_VisionAdministrator_Label() As String
        Get
            Dim LabelVar As String = ""
            If UserGetLabelDsc("TeacherID_VisionAdministrator", LabelVar) = False Then
                LabelVar = XperiosLanguage.GetLanguageString("VisionAdministrator", "Vision Administrator")
            End If
            Return LabelVar
        End Get
    End Property

    Public ReadOnly Property TeacherID_VisionAdministrator_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_VisionAdministrator")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select ViewMode
                        Case EntityViewModeEnum.AddMode
                            ' Both ViewMode branches return True, so only the hook can hide this
                            ' field.
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region
#Region " Properties "

    ''' <summary>
    ''' Date field mapped to DBSCheck, with value, formatted text, label and visibility like
    ''' DateStarted.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheck")>
    Public ReadOnly Property TeacherID_DBSCheck() As Nullable(Of DateTime)
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return New Nullable(Of DateTime)(CDate("01-Jan-2000"))
            Else
                Return TeacherID_TeacherLK?.DBSCheck
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSCheck_Formatted() As String
        Get
            Dim LabelVar As String = ""
            If UserGetFormattedValue("TeacherID_DBSCheck", LabelVar) = False Then
                If TeacherID_DBSCheck.HasValue Then
                    ' The formatted text is built only when DBSCheck has a value; otherwise "" is
                    ' returned unless the hook supplied text.
                    LabelVar = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSCheck)
                End If
            End If
            Return LabelVar
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSCheck_Label() As String
        Get
            Dim LabelVar As String = ""
            If UserGetLabelDsc("TeacherID_DBSCheck", LabelVar) = False Then
                ' The fallback key and default text are both "DBSCheck", so no spaced form is
                ' supplied.
                LabelVar = XperiosLanguage.GetLanguageString("DBSCheck", "DBSCheck")
            End If
            Return LabelVar
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSCheck_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_DBSCheck")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select ViewMode
                        Case EntityViewModeEnum.AddMode
                            ' Add mode shows DBSCheck only when it has a value.
                            If Not Me.TeacherID_DBSCheck.HasValue Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region
#Region " Properties "

    ''' <summary>
    ''' Date field mapped to DBSCheckSubmit, sharing the design-mode date and display format of the
    ''' other teacher dates.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckSubmit")>
    Public ReadOnly Property TeacherID_DBSCheckSubmit() As Nullable(Of DateTime)
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return New Nullable(Of DateTime)(CDate("01-Jan-2000"))
            Else
                Return TeacherID_TeacherLK?.DBSCheckSubmit
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSCheckSubmit_Formatted() As String
        Get
            Dim LabelVar As String = ""
            If UserGetFormattedValue("TeacherID_DBSCheckSubmit", LabelVar) = False Then
                If TeacherID_DBSCheckSubmit.HasValue Then
                    ' Formatted with CurrentUICulture, like DBSCheck, so the two dates display
                    ' with the same month names.
                    LabelVar = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DBSCheckSubmit)
                End If
            End If
            Return LabelVar
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSCheckSubmit_Label() As String
        Get
            Dim LabelVar As String = ""
            If UserGetLabelDsc("TeacherID_DBSCheckSubmit", LabelVar) = False Then
                LabelVar = XperiosLanguage.GetLanguageString("DBSCheckSubmit", "DBSCheck Submit")
            End If
            Return LabelVar
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSCheckSubmit_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_DBSCheckSubmit")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select ViewMode
                        Case EntityViewModeEnum.AddMode
                            ' An empty DBSCheckSubmit hides the field in add mode even when
                            ' DBSCheck itself has a value, since each field tests only its own
                            ' value.
                            If Not Me.TeacherID_DBSCheckSubmit.HasValue Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region
#Region " Properties "

    ''' <summary>
    ''' Text field mapped to DBSCheckRef with MaxLength 30 in the attribute.
    ''' </summary>
    <VSEditor("tblTeacher", "DBSCheckRef", MaxLength:=30)>
    Public ReadOnly Property TeacherID_DBSCheckRef() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(DBSCheckRef Value)"
            Else
                ' Null-conditional read; the result is Nothing when no teacher lookup is loaded.
                Return TeacherID_TeacherLK?.DBSCheckRef
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSCheckRef_Label() As String
        Get
            Dim LabelVar As String = ""
            If UserGetLabelDsc("TeacherID_DBSCheckRef", LabelVar) = False Then
                ' The default text passed is "DBSCheck Ref", used only when the hook returns False
                ' and the language lookup falls back to it.
                LabelVar = XperiosLanguage.GetLanguageString("DBSCheckRef", "DBSCheck Ref")
            End If
            Return LabelVar
        End Get
    End Property

    Public ReadOnly Property TeacherID_DBSCheckRef_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_DBSCheckRef")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select ViewMode
                        Case EntityViewModeEnum.AddMode
                            ' Last field in the group, with the same add-mode rule as the other
                            ' text fields: an empty or missing reference hides it.
                            If Me.TeacherID_DBSCheckRef = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region

End Class
