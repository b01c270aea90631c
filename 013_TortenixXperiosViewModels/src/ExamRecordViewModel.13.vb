' Exposes read-only display fields from the pupil, subject and teacher records linked to an exam
' record, grouped per field as a value, a label, a visibility flag and, for dates, a formatted
' string. Each value getter reads through the related object (PupilID_PupilLK, Subject_SubjectLK
' or TeacherID_TeacherLK), returns a fixed placeholder in design mode, and gives Nothing or False
' when the related object is absent. Labels, formatting and visibility first consult a per-field
' user hook keyed by the full property name, and apply the built-in default only when the hook
' does not decide. In View mode several visibility defaults read the value property again, so an
' empty value can hide its field.
Imports System.ComponentModel
Imports System.Data.Common
Imports System.Threading
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Partial Public Class ExamRecordViewModel

    ''' <summary>
    ''' An explicit Hide or Show from the hook wins. With Notspecified the consent flag is shown in
    ''' every view mode, because a Boolean has no empty state to test and a False value still
    ''' displays.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentGiven5_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven5")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModelViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            ' Reached only when the hook returns something other than Hide, Show or Notspecified;
            ' such a value hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute ties this property to column ConsentGiven6 of tblPupil. In design mode it
    ''' returns False without touching PupilID_PupilLK, so no pupil needs to be loaded.
    ''' </summary>
    <VSEditor("tblPupil", "ConsentGiven6")>
    Public ReadOnly Property PupilID_ConsentGiven6 As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return (False)
            Else
                ' A missing pupil link reads as False rather than raising, so callers cannot tell
                ' an unset link from an unticked consent.
                If PupilID_PupilLK Is Nothing Then Return False
                Return PupilID_PupilLK.ConsentGiven6
            End If
        End Get
    End Property
    ''' <summary>
    ''' The override key is the full property name, but the language lookup passes only the column
    ''' name ConsentGiven6 together with the default text "Consent Given 6".
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentGiven6_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("PupilID_ConsentGiven6", Dsc) = False Then Dsc = XperiosLanguage.GetLanguageString("ConsentGiven6", "Consent Given 6")
            Return (Dsc)
        End Get
    End Property
    ''' <summary>
    ''' Follows the same rule as ConsentGiven5, with no value check. With no hook rule it stays
    ''' visible in View mode even when the flag is False or no pupil is linked.
    ''' </summary>
    Public ReadOnly Property PupilID_ConsentGiven6_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_ConsentGiven6")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModelViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Mapped by its attribute to tblPupil.DoctorsName with a maximum length of 256. In design mode
    ''' the literal "(DoctorsName Value)" is returned instead of data.
    ''' </summary>
    <VSEditor("tblPupil", "DoctorsName", MaxLength:=256)>
    Public ReadOnly Property PupilID_DoctorsName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return ("(DoctorsName Value)")
            Else
                ' Returns Nothing, not an empty string, when no pupil is linked; the visibility
                ' check below treats both cases alike.
                If PupilID_PupilLK Is Nothing Then Return Nothing
                Return PupilID_PupilLK.DoctorsName
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_DoctorsName_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("PupilID_DoctorsName", Dsc) = False Then Dsc = XperiosLanguage.GetLanguageString("DoctorsName", "Doctors Name")
            Return (Dsc)
        End Get
    End Property
    ''' <summary>
    ''' The View-mode default hides an empty doctor's name. In any other ViewMode the field is shown
    ''' whatever it holds.
    ''' </summary>
    Public ReadOnly Property PupilID_DoctorsName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DoctorsName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModelViewModeEnum.View
                            ' VB string equality treats Nothing as equal to "", so a missing pupil
                            ' link and a blank name both hide the field. A single space " " is not
                            ' equal to "" and still shows.
                            If PupilID_DoctorsName = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Maximum length 256 per the attribute. Like the other pupil fields it reads through
    ''' PupilID_PupilLK and yields Nothing when the link is unset.
    ''' </summary>
    <VSEditor("tblPupil", "DoctorsSurgery", MaxLength:=256)>
    Public ReadOnly Property PupilID_DoctorsSurgery As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return ("(DoctorsSurgery Value)")
            Else
                If PupilID_PupilLK Is Nothing Then Return Nothing
                Return PupilID_PupilLK.DoctorsSurgery
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_DoctorsSurgery_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("PupilID_DoctorsSurgery", Dsc) = False Then Dsc = XperiosLanguage.GetLanguageString("DoctorsSurgery", "Doctors Surgery")
            Return (Dsc)
        End Get
    End Property
    ''' <summary>
    ''' In design mode the value getter returns the non-empty placeholder, so this check keeps the
    ''' field visible in View mode there too.
    ''' </summary>
    Public ReadOnly Property PupilID_DoctorsSurgery_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DoctorsSurgery")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModelViewModeEnum.View
                            ' A null or empty surgery name hides the field only in View mode;
                            ' other modes fall to Case Else and show it.
                            If PupilID_DoctorsSurgery = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute records a maximum length of 1000, larger than the other doctor fields, for a
    ''' multi-part address held as one string.
    ''' </summary>
    <VSEditor("tblPupil", "DoctorsAddress", MaxLength:=1000)>
    Public ReadOnly Property PupilID_DoctorsAddress As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return ("(DoctorsAddress Value)")
            Else
                If PupilID_PupilLK Is Nothing Then Return Nothing
                Return PupilID_PupilLK.DoctorsAddress
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_DoctorsAddress_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("PupilID_DoctorsAddress", Dsc) = False Then Dsc = XperiosLanguage.GetLanguageString("DoctorsAddress", "Doctors Address")
            Return (Dsc)
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the address uses the same three-step rule: the hook decides first, then
    ''' ViewMode, then emptiness of the value.
    ''' </summary>
    Public ReadOnly Property PupilID_DoctorsAddress_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DoctorsAddress")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModelViewModeEnum.View
                            ' Evaluating PupilID_DoctorsAddress here repeats its design-mode and
                            ' null-link checks, so a missing pupil hides the field in View mode.
                            If PupilID_DoctorsAddress = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Maximum length 20 per the attribute. The value is returned as stored text, with no
    ''' phone-number formatting applied here.
    ''' </summary>
    <VSEditor("tblPupil", "DoctorsTelNo", MaxLength:=20)>
    Public ReadOnly Property PupilID_DoctorsTelNo As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return ("(DoctorsTelNo Value)")
            Else
                If PupilID_PupilLK Is Nothing Then Return Nothing
                Return PupilID_PupilLK.DoctorsTelNo
            End If
        End Get
    End Property
    Public ReadOnly Property PupilID_DoctorsTelNo_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("PupilID_DoctorsTelNo", Dsc) = False Then Dsc = XperiosLanguage.GetLanguageString("DoctorsTelNo", "Doctors Tel No")
            Return (Dsc)
        End Get
    End Property
    ''' <summary>
    ''' Hides the telephone number in View mode when it is Nothing or "", otherwise shows it.
    ''' </summary>
    Public ReadOnly Property PupilID_DoctorsTelNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_DoctorsTelNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModelViewModeEnum.View
                            If PupilID_DoctorsTelNo = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' In design mode it returns a fixed date that CDate parses from the text "01-Jan-2000" using
    ''' the current culture.
    ''' </summary>
    <VSEditor("tblPupil", "AssistedPurchaseDate")>
    Public ReadOnly Property PupilID_AssistedPurchaseDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return (CDate("01-Jan-2000"))
            Else
                ' In a Date? getter, Return Nothing yields a Nullable with no value rather than
                ' Date.MinValue, so HasValue is False downstream.
                If PupilID_PupilLK Is Nothing Then Return Nothing
                Return PupilID_PupilLK.AssistedPurchaseDate
            End If
        End Get
    End Property
    ''' <summary>
    ''' The hook may supply the display text. If it declines and a date exists, the date is
    ''' formatted as day, abbreviated month and two-digit year; for example, 7 March 2021 gives
    ''' "07-Mar-21" under an English UI culture.
    ''' </summary>
    Public ReadOnly Property PupilID_AssistedPurchaseDate_Formatted As String
        Get
            Dim Dsc As String = ""
            If UserGetFormattedValue("PupilID_AssistedPurchaseDate", Dsc) = False Then
                ' The Nullable is boxed as its underlying Date, so the dd-MMM-yy pattern applies
                ' to the date itself. The month abbreviation comes from CurrentUICulture, not
                ' CurrentCulture.
                If PupilID_AssistedPurchaseDate.HasValue Then Return (String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilID_AssistedPurchaseDate))
            End If
            ' Returns whatever Dsc holds after the hook call when the hook handled the field, and
            ' "" when the hook declined and there is no date.
            Return (Dsc)
        End Get
    End Property
    Public ReadOnly Property PupilID_AssistedPurchaseDate_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("PupilID_AssistedPurchaseDate", Dsc) = False Then Dsc = XperiosLanguage.GetLanguageString("AssistedPurchaseDate", "Assisted Purchase Date")
            Return (Dsc)
        End Get
    End Property
    ''' <summary>
    ''' With no hook rule, View mode hides the purchase date when it has no value, and other modes
    ''' always show it.
    ''' </summary>
    Public ReadOnly Property PupilID_AssistedPurchaseDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_AssistedPurchaseDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModelViewModeEnum.View
                            ' For a Date?, Is Nothing tests for a missing value, which covers both
                            ' an unset date and a missing pupil link.
                            If PupilID_AssistedPurchaseDate Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Reads the subject description through Subject_SubjectLK. The attribute caps the length at 30
    ''' and the design-mode placeholder is "(SubjectDsc Value)".
    ''' </summary>
    <VSEditor("tblSubject", "SubjectDsc", MaxLength:=30)>
    Public ReadOnly Property Subject_SubjectDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return ("(SubjectDsc Value)")
            Else
                If Subject_SubjectLK Is Nothing Then Return Nothing
                Return Subject_SubjectLK.SubjectDsc
            End If
        End Get
    End Property
    ''' <summary>
    ''' Unlike most labels here, the default text is "Subject" rather than the column name split
    ''' into words.
    ''' </summary>
    Public ReadOnly Property Subject_SubjectDsc_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("Subject_SubjectDsc", Dsc) = False Then Dsc = XperiosLanguage.GetLanguageString("SubjectDsc", "Subject")
            Return (Dsc)
        End Get
    End Property
    ''' <summary>
    ''' A subject with no description, or no linked subject at all, is hidden in View mode, because
    ''' Nothing = "" is True in VB.
    ''' </summary>
    Public ReadOnly Property Subject_SubjectDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subject_SubjectDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModelViewModeEnum.View
                            If Subject_SubjectDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The resource group is exposed as a raw Nullable(Of Guid), and this property does not turn it
    ''' into a description. Design mode returns a fixed Guid parsed from a literal.
    ''' </summary>
    <VSEditor("tblSubject", "ResourceGroup")>
    Public ReadOnly Property Subject_ResourceGroup As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))
            Else
                ' Nothing here gives an empty Nullable(Of Guid), which makes the View-mode
                ' visibility check below hide the field.
                If Subject_SubjectLK Is Nothing Then Return Nothing
                Return Subject_SubjectLK.ResourceGroup
            End If
        End Get
    End Property
    Public ReadOnly Property Subject_ResourceGroup_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("Subject_ResourceGroup", Dsc) = False Then Dsc = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
            Return (Dsc)
        End Get
    End Property
    ''' <summary>
    ''' With Notspecified, a missing resource group hides the field only in View mode; all other
    ''' modes show it.
    ''' </summary>
    Public ReadOnly Property Subject_ResourceGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subject_ResourceGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModelViewModeEnum.View
                            If Subject_ResourceGroup Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Uses the shared pattern: a user override for "Subject_Archive", otherwise a language lookup
    ''' with key "Archive" and default text "Archive".
    ''' </summary>
    Public ReadOnly Property Subject_Archive_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("Subject_Archive", Dsc) = False Then Dsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return (Dsc)
        End Get
    End Property
    ''' <summary>
    ''' Visibility for Archive never inspects a value. With no hook rule it is shown in every mode.
    ''' </summary>
    Public ReadOnly Property Subject_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subject_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModelViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Teacher fields read through TeacherID_TeacherLK. With no linked teacher this date has no
    ''' value, and in design mode it is the same fixed date as the other date fields.
    ''' </summary>
    <VSEditor("tblTeacher", "DateStarted")>
    Public ReadOnly Property TeacherID_DateStarted As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return (CDate("01-Jan-2000"))
            Else
                If TeacherID_TeacherLK Is Nothing Then Return Nothing
                Return TeacherID_TeacherLK.DateStarted
            End If
        End Get
    End Property
    ''' <summary>
    ''' Follows the same hook-then-format order as the purchase date. In design mode the fixed date
    ''' formats as "01-Jan-00" under an English UI culture.
    ''' </summary>
    Public ReadOnly Property TeacherID_DateStarted_Formatted As String
        Get
            Dim Dsc As String = ""
            If UserGetFormattedValue("TeacherID_DateStarted", Dsc) = False Then
                ' For example, a start date of 1 September 2015 becomes "01-Sep-15"; with no date
                ' and no hook text the getter returns "".
                If TeacherID_DateStarted.HasValue Then Return (String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DateStarted))
            End If
            Return (Dsc)
        End Get
    End Property
    Public ReadOnly Property TeacherID_DateStarted_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("TeacherID_DateStarted", Dsc) = False Then Dsc = XperiosLanguage.GetLanguageString("DateStarted", "Date Started")
            Return (Dsc)
        End Get
    End Property
    ''' <summary>
    ''' Hidden in View mode when the teacher has no start date or no teacher is linked; shown in all
    ''' other modes.
    ''' </summary>
    Public ReadOnly Property TeacherID_DateStarted_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_DateStarted")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModelViewModeEnum.View
                            If TeacherID_DateStarted Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Finish date of the linked teacher. Nothing means no value, whether the date is unset or
    ''' TeacherID_TeacherLK is absent.
    ''' </summary>
    <VSEditor("tblTeacher", "DateFinished")>
    Public ReadOnly Property TeacherID_DateFinished As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return (CDate("01-Jan-2000"))
            Else
                If TeacherID_TeacherLK Is Nothing Then Return Nothing
                Return TeacherID_TeacherLK.DateFinished
            End If
        End Get
    End Property
    ''' <summary>
    ''' A hook result takes priority over the default dd-MMM-yy rendering, so an override can show
    ''' any text, such as a word in place of a missing date.
    ''' </summary>
    Public ReadOnly Property TeacherID_DateFinished_Formatted As String
        Get
            Dim Dsc As String = ""
            If UserGetFormattedValue("TeacherID_DateFinished", Dsc) = False Then
                If TeacherID_DateFinished.HasValue Then Return (String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DateFinished))
            End If
            Return (Dsc)
        End Get
    End Property
    Public ReadOnly Property TeacherID_DateFinished_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("TeacherID_DateFinished", Dsc) = False Then Dsc = XperiosLanguage.GetLanguageString("DateFinished", "Date Finished")
            Return (Dsc)
        End Get
    End Property
    ''' <summary>
    ''' Without a hook rule, an empty finish date is hidden in View mode but still shown in other
    ''' modes.
    ''' </summary>
    Public ReadOnly Property TeacherID_DateFinished_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_DateFinished")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModelViewModeEnum.View
                            If TeacherID_DateFinished Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Maximum length 20 per the attribute. The design-mode placeholder "(PayReference Value)" is
    ''' non-empty, so the field stays visible in View mode at design time.
    ''' </summary>
    <VSEditor("tblTeacher", "PayReference", MaxLength:=20)>
    Public ReadOnly Property TeacherID_PayReference As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return ("(PayReference Value)")
            Else
                If TeacherID_TeacherLK Is Nothing Then Return Nothing
                Return TeacherID_TeacherLK.PayReference
            End If
        End Get
    End Property
    Public ReadOnly Property TeacherID_PayReference_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("TeacherID_PayReference", Dsc) = False Then Dsc = XperiosLanguage.GetLanguageString("PayReference", "Pay Reference")
            Return (Dsc)
        End Get
    End Property
    ''' <summary>
    ''' The hook is called with "TeacherID_PayReference" and can force Hide or Show before any
    ''' ViewMode or content check runs.
    ''' </summary>
    Public ReadOnly Property TeacherID_PayReference_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_PayReference")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModelViewModeEnum.View
                            ' Nothing or "" hides the pay reference in View mode; any non-empty
                            ' text, including whitespace, shows it.
                            If TeacherID_PayReference = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The teacher's date of birth is returned as a Date?, with the same fixed design-mode date and
    ''' Nothing for a missing teacher.
    ''' </summary>
    <VSEditor("tblTeacher", "DOB")>
    Public ReadOnly Property TeacherID_DOB As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return (CDate("01-Jan-2000"))
            Else
                If TeacherID_TeacherLK Is Nothing Then Return Nothing
                Return TeacherID_TeacherLK.DOB
            End If
        End Get
    End Property
    ''' <summary>
    ''' The date of birth is rendered with the same two-digit-year pattern as the other dates, so 15
    ''' June 1980 shows as "15-Jun-80" under an English UI culture.
    ''' </summary>
    Public ReadOnly Property TeacherID_DOB_Formatted As String
        Get
            Dim Dsc As String = ""
            If UserGetFormattedValue("TeacherID_DOB", Dsc) = False Then
                If TeacherID_DOB.HasValue Then Return (String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TeacherID_DOB))
            End If
            Return (Dsc)
        End Get
    End Property
    ''' <summary>
    ''' The default label text is "DOB", unchanged from the column name.
    ''' </summary>
    Public ReadOnly Property TeacherID_DOB_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("TeacherID_DOB", Dsc) = False Then Dsc = XperiosLanguage.GetLanguageString("DOB", "DOB")
            Return (Dsc)
        End Get
    End Property
    Public ReadOnly Property TeacherID_DOB_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_DOB")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModelViewModeEnum.View
                            ' A missing date of birth hides the field in View mode.
                            If TeacherID_DOB Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A missing teacher link and a False flag both give False, as do design mode values.
    ''' </summary>
    <VSEditor("tblTeacher", "QualifiedTeacher")>
    Public ReadOnly Property TeacherID_QualifiedTeacher As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return (False)
            Else
                If TeacherID_TeacherLK Is Nothing Then Return False
                Return TeacherID_TeacherLK.QualifiedTeacher
            End If
        End Get
    End Property
    Public ReadOnly Property TeacherID_QualifiedTeacher_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("TeacherID_QualifiedTeacher", Dsc) = False Then Dsc = XperiosLanguage.GetLanguageString("QualifiedTeacher", "Qualified Teacher")
            Return (Dsc)
        End Get
    End Property
    ''' <summary>
    ''' Like the other Boolean fields, this flag has no content check and is shown in every mode
    ''' unless the hook returns Hide.
    ''' </summary>
    Public ReadOnly Property TeacherID_QualifiedTeacher_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_QualifiedTeacher")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModelViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Maximum length 12 per the attribute. Nothing is returned when no teacher is linked.
    ''' </summary>
    <VSEditor("tblTeacher", "DfEENo", MaxLength:=12)>
    Public ReadOnly Property TeacherID_DfEENo As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return ("(DfEENo Value)")
            Else
                If TeacherID_TeacherLK Is Nothing Then Return Nothing
                Return TeacherID_TeacherLK.DfEENo
            End If
        End Get
    End Property
    Public ReadOnly Property TeacherID_DfEENo_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("TeacherID_DfEENo", Dsc) = False Then Dsc = XperiosLanguage.GetLanguageString("DfEENo", "Df EENo")
            Return (Dsc)
        End Get
    End Property
    ''' <summary>
    ''' The override key is "TeacherID_DfEENo"; the label's language lookup uses "DfEENo" with
    ''' default text "Df EENo".
    ''' </summary>
    Public ReadOnly Property TeacherID_DfEENo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_DfEENo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModelViewModeEnum.View
                            ' An empty or missing value hides the field in View mode through VB's
                            ' Nothing-equals-"" string comparison.
                            If TeacherID_DfEENo = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Maximum length 30 per the attribute. In design mode the placeholder "(TravelBase Value)" is
    ''' returned.
    ''' </summary>
    <VSEditor("tblTeacher", "TravelBase", MaxLength:=30)>
    Public ReadOnly Property TeacherID_TravelBase As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return ("(TravelBase Value)")
            Else
                If TeacherID_TeacherLK Is Nothing Then Return Nothing
                Return TeacherID_TeacherLK.TravelBase
            End If
        End Get
    End Property
    Public ReadOnly Property TeacherID_TravelBase_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("TeacherID_TravelBase", Dsc) = False Then Dsc = XperiosLanguage.GetLanguageString("TravelBase", "Travel Base")
            Return (Dsc)
        End Get
    End Property
    ''' <summary>
    ''' The hook result is checked first, so a Show rule displays an empty travel base even in View
    ''' mode.
    ''' </summary>
    Public ReadOnly Property TeacherID_TravelBase_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_TravelBase")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModelViewModeEnum.View
                            ' With no hook rule, View mode hides a null or blank travel base.
                            If TeacherID_TravelBase = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Area is exposed as a raw Guid key, not a name. Design mode returns the same fixed parsed
    ''' Guid as the other key fields.
    ''' </summary>
    <VSEditor("tblTeacher", "Area")>
    Public ReadOnly Property TeacherID_Area As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))
            Else
                If TeacherID_TeacherLK Is Nothing Then Return Nothing
                Return TeacherID_TeacherLK.Area
            End If
        End Get
    End Property
    Public ReadOnly Property TeacherID_Area_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("TeacherID_Area", Dsc) = False Then Dsc = XperiosLanguage.GetLanguageString("Area", "Area")
            Return (Dsc)
        End Get
    End Property
    ''' <summary>
    ''' In View mode the field is hidden when the teacher has no area or no teacher is linked.
    ''' </summary>
    Public ReadOnly Property TeacherID_Area_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_Area")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModelViewModeEnum.View
                            If TeacherID_Area Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Faculty is likewise a Nullable(Of Guid) read from TeacherID_TeacherLK, with Nothing meaning
    ''' no faculty or no teacher.
    ''' </summary>
    <VSEditor("tblTeacher", "Faculty")>
    Public ReadOnly Property TeacherID_Faculty As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))
            Else
                If TeacherID_TeacherLK Is Nothing Then Return Nothing
                Return TeacherID_TeacherLK.Faculty
            End If
        End Get
    End Property
    Public ReadOnly Property TeacherID_Faculty_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("TeacherID_Faculty", Dsc) = False Then Dsc = XperiosLanguage.GetLanguageString("Faculty", "Faculty")
            Return (Dsc)
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the faculty follows the hook, then ViewMode, then HasValue; outside View mode
    ''' an empty faculty still shows.
    ''' </summary>
    Public ReadOnly Property TeacherID_Faculty_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_Faculty")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModelViewModeEnum.View
                            If TeacherID_Faculty Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Line manager is a Guid key held on the teacher record; this property does not resolve it to
    ''' the manager's details.
    ''' </summary>
    <VSEditor("tblTeacher", "LineManager")>
    Public ReadOnly Property TeacherID_LineManager As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return (Guid.Parse("00000000-0000-0000-0000-000000000000"))
            Else
                If TeacherID_TeacherLK Is Nothing Then Return Nothing
                Return TeacherID_TeacherLK.LineManager
            End If
        End Get
    End Property
    Public ReadOnly Property TeacherID_LineManager_Label As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("TeacherID_LineManager", Dsc) = False Then Dsc = XperiosLanguage.GetLanguageString("LineManager", "Line Manager")
            Return (Dsc)
        End Get
    End Property
    ''' <summary>
    ''' Returns False for Hide, True for Show, and with no hook rule hides an empty line manager
    ''' only in View mode.
    ''' </summary>
    Public ReadOnly Property TeacherID_LineManager_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID_LineManager")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModelViewModeEnum.View
                            If TeacherID_LineManager Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Maximum length 1000 per the attribute. Like the other teacher fields it returns
    ''' "(TeacherQualification Value)" in design mode and Nothing when no teacher is linked.
    ''' </summary>
    <VSEditor("tblTeacher", "TeacherQualification", MaxLength:=1000)>
    Public ReadOnly Property TeacherID_TeacherQualification As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return ("(TeacherQualification Value)")
            Else
                If TeacherID_TeacherLK Is Nothing Then Return Nothing
                Return TeacherID_TeacherLK.TeacherQualification
            End If
        End Get
    End Property

End Class
