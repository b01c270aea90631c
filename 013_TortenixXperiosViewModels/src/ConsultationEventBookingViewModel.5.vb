' Exposes fields of the booking's linked tuition applicant record to a view. Each field gets a
' label and a visibility property; most also have a value property, and the date and money fields
' also have a formatted string. Values are read through TuitionApplicant_TuitionApplicantLK with
' null-conditional access, so a missing record gives Nothing for strings and nullable types and an
' explicit default for Boolean, Guid and Decimal values. Labels, formatted strings and visibility
' each ask a user hook first (UserGetLabelDsc, UserGetFormattedValue, UserCodeCheckVisibility) and
' use built-in behaviour only when the hook gives no answer. In design mode every value property
' returns a constant without reading the record, so the visibility checks that depend on it see a
' non-empty value there.
Imports Tortenix.Xperios.Core

Partial Public Class ConsultationEventBookingViewModel

#Region "<< TuitionApplicant_InterestSource >>"

    ''' <summary>
    ''' Label text for the interest source field. It follows the same two-step lookup as every other
    ''' _Label property in this file: the user hook first, then the language table.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_InterestSource_Label As String
        Get
            Dim ret As String = ""
            ' UserGetLabelDsc fills ret through its ByRef argument and returns True when it
            ' supplies the label. Only a False result falls through to the built-in text, so an
            ' override always wins.
            If Not UserGetLabelDsc("TuitionApplicant_InterestSource", ret) Then
                ' Fallback label looked up by the key "InterestSource", paired with the text
                ' "Interest Source". The key is the bare column name without the TuitionApplicant_
                ' prefix used by the hook above.
                ret = XperiosLanguage.GetLanguageString("InterestSource", "Interest Source")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Decides whether the interest source field is shown. This is the same decision table used by
    ''' every _Visible property below.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_InterestSource_Visible As Boolean
        Get
            ' The hook's answer is checked first, so an explicit Hide or Show overrides anything
            ' the field's own value would suggest.
            Select Case UserCodeCheckVisibility("TuitionApplicant_InterestSource")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Only Notspecified lets the field's value decide. Even then, the value matters
                ' only in View mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In View mode an empty value hides the field. In any other mode the field
                    ' stays visible even when it is empty.
                    If ViewMode = TortenixCoreEnums.ViewMode.View Then
                        If Me.TuitionApplicant_InterestSource Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                ' Any enum value other than the three handled above hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "<< TuitionApplicant_Dsc >>"

    ''' <summary>
    ''' Start date of the linked applicant record. The property is read-only, so nothing written in
    ''' the view is stored back through it.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "StartDate")>
    Public ReadOnly Property TuitionApplicant_StartDate As Date?
        Get
            ' In design mode a fixed date is returned without reading the record. VB converts the
            ' string literal to Date on return.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            ' The null-conditional ?. gives Nothing when no applicant record is linked. Both the
            ' formatter and the visibility check then treat the date as absent.
            Return TuitionApplicant_TuitionApplicantLK?.StartDate
        End Get
    End Property

    ''' <summary>
    ''' Display string for the start date. It is empty when there is no date and the user hook does
    ''' not supply a value.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_StartDate_Formatted As String
        Get
            Dim ret As String = ""
            ' UserGetFormattedValue gets the first chance to produce the text. The built-in format
            ' is used only when it returns False.
            If Not UserGetFormattedValue("TuitionApplicant_StartDate", ret) Then

                ' Without this check, formatting a missing date would print nothing useful. The
                ' check leaves ret as "" instead.
                If TuitionApplicant_StartDate IsNot Nothing Then
                    ' The pattern gives a two-digit day, the abbreviated month name and a
                    ' two-digit year, joined by hyphens. The month name comes from
                    ' CurrentUICulture, not CurrentCulture.
                    ret = String.Format(System.Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", Me.TuitionApplicant_StartDate)
                End If

            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_StartDate_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_StartDate", ret) Then
                ret = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If
            Return ret
        End Get
    End Property


    ''' <summary>
    ''' Start date visibility. Under Notspecified in View mode, a missing date (Nothing) hides the
    ''' field.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.View Then
                        If Me.TuitionApplicant_StartDate Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Free-text notes from the applicant record. The VSEditor attribute carries a 1000 maximum
    ''' length for the editor.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Notes", MaxLength:=1000)>
    Public ReadOnly Property TuitionApplicant_Notes As String
        Get
            ' Design mode returns fixed text, which makes the field count as non-empty in the
            ' visibility check below.
            If Bootstrapper.IsDesignMode Then Return "(Notes Value)"
            ' Returns Nothing when no applicant record is linked.
            Return TuitionApplicant_TuitionApplicantLK?.Notes
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Notes_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_Notes", ret) Then
                ret = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return ret
        End Get
    End Property


    ''' <summary>
    ''' Notes visibility. In View mode, blank or missing notes hide the field when the hook leaves
    ''' the decision open.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Notes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.View Then
                        ' VB's = operator treats a Nothing string as equal to "". A missing record
                        ' and blank notes therefore both hide the field.
                        If Me.TuitionApplicant_Notes = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Hire flag from the applicant record. It is a plain Boolean, so "not set" and False look the
    ''' same to callers.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "HireRequired")>
    Public ReadOnly Property TuitionApplicant_HireRequired As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' If(..., False) turns a missing record (Nothing from ?.) into False instead of
            ' failing on the nullable-to-Boolean conversion.
            Return If(TuitionApplicant_TuitionApplicantLK?.HireRequired, False)
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_HireRequired_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_HireRequired", ret) Then
                ret = XperiosLanguage.GetLanguageString("HireRequired", "Hire Required")
            End If
            Return ret
        End Get
    End Property


    ''' <summary>
    ''' Hire flag visibility. Unlike the nullable fields, the value is never tested here.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_HireRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_HireRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Under Notspecified this property returns True in every view mode and for both
                ' True and False values. Only the hook can hide it.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.View Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Optional hire Guid from the applicant record. It is Nothing when the record is missing or
    ''' the reference is unset.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "HireID")>
    Public ReadOnly Property TuitionApplicant_HireID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The value is passed through as Guid?, so callers and the visibility check can tell
            ' "no value" apart from a real Guid.
            Return TuitionApplicant_TuitionApplicantLK?.HireID
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_HireID_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_HireID", ret) Then
                ret = XperiosLanguage.GetLanguageString("HireID", "Hire ID")
            End If
            Return ret
        End Get
    End Property


    ''' <summary>
    ''' Hire ID visibility. A Nothing value hides the field in View mode under Notspecified.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_HireID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_HireID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.View Then
                        If Me.TuitionApplicant_HireID Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Current level text from the applicant record, with a 500 maximum length given to the editor
    ''' attribute.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "CurrentLevel", MaxLength:=500)>
    Public ReadOnly Property TuitionApplicant_CurrentLevel As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(CurrentLevel Value)"
            Return TuitionApplicant_TuitionApplicantLK?.CurrentLevel
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_CurrentLevel_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_CurrentLevel", ret) Then
                ret = XperiosLanguage.GetLanguageString("CurrentLevel", "Current Level")
            End If
            Return ret
        End Get
    End Property


    ''' <summary>
    ''' Current level visibility. It follows the notes rule: Nothing or "" hides the field in View
    ''' mode.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_CurrentLevel_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_CurrentLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.View Then
                        ' As with notes, the = "" test also catches a Nothing value from a missing
                        ' record.
                        If Me.TuitionApplicant_CurrentLevel = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Activity is a non-nullable Guid, unlike the other Guid references in this file. A missing
    ''' record cannot be reported as Nothing.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Activity")>
    Public ReadOnly Property TuitionApplicant_Activity As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' A missing record becomes Guid.Empty through If(..., Guid.Empty). Callers cannot tell
            ' that case apart from a stored Guid.Empty.
            Return If(TuitionApplicant_TuitionApplicantLK?.Activity, Guid.Empty)
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Activity_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_Activity", ret) Then
                ret = XperiosLanguage.GetLanguageString("Activity", "Activity")
            End If
            Return ret
        End Get
    End Property


    ''' <summary>
    ''' Activity visibility. Like the hire flag, the value is not inspected.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Activity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Activity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Under Notspecified the result is True in every mode, even when the value is
                ' Guid.Empty. Only the hook can hide it.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.View Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Optional teacher Guid. It is Nothing when no record is linked or no teacher is set.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "TeacherID")>
    Public ReadOnly Property TuitionApplicant_TeacherID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return TuitionApplicant_TuitionApplicantLK?.TeacherID
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_TeacherID_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_TeacherID", ret) Then
                ret = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If
            Return ret
        End Get
    End Property


    ''' <summary>
    ''' Teacher visibility. A Nothing value hides the field in View mode when the hook gives
    ''' Notspecified.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_TeacherID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.View Then
                        If Me.TuitionApplicant_TeacherID Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Optional subject Guid, read the same way as the teacher reference.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Subject")>
    Public ReadOnly Property TuitionApplicant_Subject As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return TuitionApplicant_TuitionApplicantLK?.Subject
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Subject_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_Subject", ret) Then
                ret = XperiosLanguage.GetLanguageString("Subject", "Subject")
            End If
            Return ret
        End Get
    End Property


    ''' <summary>
    ''' Subject visibility. The field is hidden only in View mode, only under Notspecified, and only
    ''' when the subject is Nothing.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Subject_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Subject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.View Then
                        If Me.TuitionApplicant_Subject Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Optional activity rate Guid. Unlike Activity it stays nullable, so a missing value is
    ''' visible to the check below.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ActivityRate")>
    Public ReadOnly Property TuitionApplicant_ActivityRate As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return TuitionApplicant_TuitionApplicantLK?.ActivityRate
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ActivityRate_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_ActivityRate", ret) Then
                ret = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return ret
        End Get
    End Property


    ''' <summary>
    ''' Activity rate visibility follows the nullable-Guid rule used by the teacher and subject
    ''' fields.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.View Then
                        If Me.TuitionApplicant_ActivityRate Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Optional first bursary reference. Its amount is held separately in Bursary1Amt.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Bursary1")>
    Public ReadOnly Property TuitionApplicant_Bursary1 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return TuitionApplicant_TuitionApplicantLK?.Bursary1
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Bursary1_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_Bursary1", ret) Then
                ret = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If
            Return ret
        End Get
    End Property


    ''' <summary>
    ''' First bursary visibility. The reference and its amount are checked independently, so one can
    ''' show while the other is hidden.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Bursary1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.View Then
                        If Me.TuitionApplicant_Bursary1 Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' First bursary amount. It is a non-nullable Decimal, so a missing record reads as zero.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Bursary1Amt")>
    Public ReadOnly Property TuitionApplicant_Bursary1Amt As Decimal
        Get
            ' Design mode returns 1 rather than 0, so the amount field stays visible in the
            ' designer.
            If Bootstrapper.IsDesignMode Then Return 1
            ' If(..., 0D) maps a missing record to 0, which the visibility check then treats as
            ' empty.
            Return If(TuitionApplicant_TuitionApplicantLK?.Bursary1Amt, 0D)
        End Get
    End Property

    ''' <summary>
    ''' Currency text for the first bursary amount. Unlike the date formatter, this always produces
    ''' text, because zero is formatted too.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Bursary1Amt_Formatted As String
        Get
            Dim ret As String = ""
            If Not UserGetFormattedValue("TuitionApplicant_Bursary1Amt", ret) Then
                ' "{0:c}" uses the current culture's currency symbol and decimals. For example,
                ' 1250.5 under en-GB gives "£1,250.50" and under en-US gives "$1,250.50".
                ret = String.Format("{0:c}", Me.TuitionApplicant_Bursary1Amt)
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Bursary1Amt_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_Bursary1Amt", ret) Then
                ret = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            End If
            Return ret
        End Get
    End Property


    ''' <summary>
    ''' First bursary amount visibility, decided by a numeric test instead of a Nothing test.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Bursary1Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.View Then
                        ' Only an exact zero hides the field in View mode. A negative amount stays
                        ' visible.
                        If Me.TuitionApplicant_Bursary1Amt = 0 Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Optional second bursary reference, read like the first one.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Bursary2")>
    Public ReadOnly Property TuitionApplicant_Bursary2 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return TuitionApplicant_TuitionApplicantLK?.Bursary2
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Bursary2_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_Bursary2", ret) Then
                ret = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If
            Return ret
        End Get
    End Property


    ''' <summary>
    ''' Second bursary visibility. It is hidden in View mode under Notspecified when the reference
    ''' is Nothing.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Bursary2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.View Then
                        If Me.TuitionApplicant_Bursary2 Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Second bursary amount. A missing record reads as 0, and design mode returns 1.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Bursary2Amt")>
    Public ReadOnly Property TuitionApplicant_Bursary2Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return If(TuitionApplicant_TuitionApplicantLK?.Bursary2Amt, 0D)
        End Get
    End Property

    ''' <summary>
    ''' Currency text for the second bursary amount, with the same culture-dependent "{0:c}"
    ''' fallback as the first.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Bursary2Amt_Formatted As String
        Get
            Dim ret As String = ""
            If Not UserGetFormattedValue("TuitionApplicant_Bursary2Amt", ret) Then
                ret = String.Format("{0:c}", Me.TuitionApplicant_Bursary2Amt)
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Bursary2Amt_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_Bursary2Amt", ret) Then
                ret = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            End If
            Return ret
        End Get
    End Property


    ''' <summary>
    ''' Second bursary amount visibility. Zero hides the field in View mode, and any non-zero value
    ''' shows it.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Bursary2Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.View Then
                        If Me.TuitionApplicant_Bursary2Amt = 0 Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Optional remission reference from the applicant record.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Remission")>
    Public ReadOnly Property TuitionApplicant_Remission As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return TuitionApplicant_TuitionApplicantLK?.Remission
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Remission_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_Remission", ret) Then
                ret = XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If
            Return ret
        End Get
    End Property


    ''' <summary>
    ''' Remission visibility follows the nullable-Guid rule: hidden in View mode under Notspecified
    ''' when the value is Nothing.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Remission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Remission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.View Then
                        If Me.TuitionApplicant_Remission Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Optional subsidy reference from the applicant record.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Subsidy")>
    Public ReadOnly Property TuitionApplicant_Subsidy As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return TuitionApplicant_TuitionApplicantLK?.Subsidy
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Subsidy_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_Subsidy", ret) Then
                ret = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If
            Return ret
        End Get
    End Property


    ''' <summary>
    ''' Subsidy visibility. Same rule as remission.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Subsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Subsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.View Then
                        If Me.TuitionApplicant_Subsidy Is Nothing Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Discount description text, with a 255 maximum length given to the editor attribute. The
    ''' numeric discount amount is read separately in Discount.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property TuitionApplicant_DiscountDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DiscountDsc Value)"
            Return TuitionApplicant_TuitionApplicantLK?.DiscountDsc
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_DiscountDsc_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_DiscountDsc", ret) Then
                ' The fallback text here is "Discount", the same text the Discount amount label
                ' uses. Only the keys differ, so either field can be relabelled on its own.
                ret = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If
            Return ret
        End Get
    End Property


    ''' <summary>
    ''' Discount description visibility. Nothing or "" hides the field in View mode when the hook
    ''' gives Notspecified.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_DiscountDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_DiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.View Then
                        If Me.TuitionApplicant_DiscountDsc = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Discount amount. It is a non-nullable Decimal, so a missing record reads as 0.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Discount")>
    Public ReadOnly Property TuitionApplicant_Discount As Decimal
        Get
            ' Design mode returns 1, so the amount and its visibility behave as if a discount were
            ' set.
            If Bootstrapper.IsDesignMode Then Return 1
            Return If(TuitionApplicant_TuitionApplicantLK?.Discount, 0D)
        End Get
    End Property

    ''' <summary>
    ''' Currency text for the discount. The fallback formats with the current culture, so 0 still
    ''' produces a currency string such as "£0.00" under en-GB.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Discount_Formatted As String
        Get
            Dim ret As String = ""
            If Not UserGetFormattedValue("TuitionApplicant_Discount", ret) Then
                ret = String.Format("{0:c}", Me.TuitionApplicant_Discount)
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Discount_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_Discount", ret) Then
                ret = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If
            Return ret
        End Get
    End Property


    ''' <summary>
    ''' Discount visibility, using the same zero test as the bursary amounts.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Discount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.View Then
                        ' Only an exact zero hides the discount in View mode.
                        If Me.TuitionApplicant_Discount = 0 Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Narrative text from the applicant record, with a 255 maximum length given to the editor
    ''' attribute.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Narrative", MaxLength:=255)>
    Public ReadOnly Property TuitionApplicant_Narrative As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Narrative Value)"
            Return TuitionApplicant_TuitionApplicantLK?.Narrative
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Narrative_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_Narrative", ret) Then
                ret = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If
            Return ret
        End Get
    End Property


    ''' <summary>
    ''' Narrative visibility. Blank or missing narrative text hides the field in View mode under
    ''' Notspecified.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Narrative_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.View Then
                        ' The = "" comparison matches both Nothing and an empty string, as with
                        ' the other text fields.
                        If Me.TuitionApplicant_Narrative = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


End Class
