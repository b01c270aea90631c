Imports System.ComponentModel
Imports System.Threading
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class TuitionApplicantViewModel
    Inherits PupilActivityViewModel



    ''' <summary>
    ''' Status_Progressing has no value property in this class. With no user setting it is shown in
    ''' every view mode, read-only included.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Status_Progressing_Visible As Boolean
        Get
            ' Every _Visible property follows this rule. An explicit Hide or Show from the user
            ' settings wins in every view mode. Notspecified falls through to the default for the
            ' field. Any other enum value hides the field, so a new enum member stays hidden until
            ' it is added here.
            Select Case UserCodeCheckVisibility("ProgressedFrom_Status_Progressing")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    'Do nothing
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The user-setting keys are string literals such as "ProgressedFrom_InterestSource". Renaming
    ''' this property does not rename them, so existing user labels, formats and visibility settings
    ''' would stop matching.
    ''' </summary>
    <Core.VSEditor("tblTuitionApplicant", "InterestSource")>
    Public ReadOnly Property ProgressedFrom_InterestSource As Guid?
        Get
            ' In the designer a fixed sample value is returned instead of reading the record, so
            ' bindings have something to display without data.
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' The ?. operator yields Nothing when no earlier application is loaded. The read-only
            ' visibility check then hides the field.
            Return ProgressedFrom_TuitionApplicantLK?.InterestSource
        End Get
    End Property


    Public ReadOnly Property ProgressedFrom_InterestSource_Label As String
        Get
            Dim retValue As String = ""
            ' A user-defined label takes priority. The fallback is looked up under the plain field
            ' name "InterestSource", not the ProgressedFrom_ key, so this label shares its
            ' translation with the field on the current application.
            If UserGetLabelDsc("ProgressedFrom_InterestSource", retValue) = False Then
                retValue = XperiosLanguage.GetLanguageString("InterestSource", "Interest Source")
            End If
            Return retValue
        End Get
    End Property


    Public ReadOnly Property ProgressedFrom_InterestSource_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("ProgressedFrom_InterestSource")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In read-only mode a field with no value is hidden. In every other view mode
                    ' it is shown even when empty.
                    If ViewMode = ViewModeEnum.Readonly Then
                        If ProgressedFrom_InterestSource Is Nothing Then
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


    <Core.VSEditor("tblTuitionApplicant", "StartDate")>
    Public ReadOnly Property ProgressedFrom_StartDate As Date?
        Get
            ' The sample date text is converted by CDate, which parses it using the current
            ' culture.
            If Bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            End If

            Return ProgressedFrom_TuitionApplicantLK?.StartDate
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_StartDate_Formatted As String
        Get
            Dim retValue As String = ""
            ' A formatted value from the user settings replaces the built-in format entirely, even
            ' when that value is empty. The built-in format is used only when no user value is
            ' found.
            Dim bFound As Boolean = UserGetFormattedValue("ProgressedFrom_StartDate", retValue)
            If bFound = False Then
                If ProgressedFrom_StartDate.HasValue = True Then
                    ' This gives the date part only, with a two-digit year, and ignores any time
                    ' of day. The month abbreviation comes from the UI culture, not from
                    ' CurrentCulture. For example, 1 January 2000 under an English UI culture
                    ' gives "01-Jan-00". With no date the text stays "".
                    retValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ProgressedFrom_StartDate)
                End If
            End If
            Return retValue
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_StartDate_Label As String
        Get
            Dim retValue As String = ""
            ' A user-defined label wins. Otherwise the shared "StartDate" translation is used,
            ' with "Start Date" as the fallback text.
            If UserGetLabelDsc("ProgressedFrom_StartDate", retValue) = False Then
                retValue = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If
            Return retValue
        End Get
    End Property


    Public ReadOnly Property ProgressedFrom_StartDate_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("ProgressedFrom_StartDate")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Readonly Then
                        If ProgressedFrom_StartDate Is Nothing Then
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
    ''' MaxLength is declared only on the attribute. The getter returns the stored text as it is and
    ''' never truncates it.
    ''' </summary>
    <Core.VSEditor("tblTuitionApplicant", "Notes", MaxLength:=1000)>
    Public ReadOnly Property ProgressedFrom_Notes As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(Notes Value)"
            End If

            ' Returns Nothing when there is no earlier application. The visibility check treats
            ' Nothing the same as an empty string.
            Return ProgressedFrom_TuitionApplicantLK?.Notes
        End Get
    End Property


    Public ReadOnly Property ProgressedFrom_Notes_Label As String
        Get
            Dim retValue As String = ""
            If UserGetLabelDsc("ProgressedFrom_Notes", retValue) = False Then
                retValue = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return retValue
        End Get
    End Property


    Public ReadOnly Property ProgressedFrom_Notes_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("ProgressedFrom_Notes")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Readonly Then
                        ' In Visual Basic, "=" treats a Nothing string as equal to "". Notes that
                        ' are missing and notes that are empty are therefore both hidden in
                        ' read-only mode.
                        If ProgressedFrom_Notes = "" Then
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


    <Core.VSEditor("tblTuitionApplicant", "HireRequired")>
    Public ReadOnly Property ProgressedFrom_HireRequired As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            End If

            Return ProgressedFrom_TuitionApplicantLK?.HireRequired
        End Get
    End Property


    Public ReadOnly Property ProgressedFrom_HireRequired_Label As String
        Get
            Dim retValue As String = ""
            If UserGetLabelDsc("ProgressedFrom_HireRequired", retValue) = False Then
                retValue = XperiosLanguage.GetLanguageString("HireRequired", "Hire Required")
            End If
            Return retValue
        End Get
    End Property


    Public ReadOnly Property ProgressedFrom_HireRequired_Visible As Boolean
        Get


            ' With no user setting, Hire Required is shown in every view mode. A Boolean has no
            ' empty state to hide on.
            Select Case UserCodeCheckVisibility("ProgressedFrom_HireRequired")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Readonly Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property


    <Core.VSEditor("tblTuitionApplicant", "HireID")>
    Public ReadOnly Property ProgressedFrom_HireID As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Return ProgressedFrom_TuitionApplicantLK?.HireID
        End Get
    End Property


    Public ReadOnly Property ProgressedFrom_HireID_Label As String
        Get
            Dim retValue As String = ""
            If UserGetLabelDsc("ProgressedFrom_HireID", retValue) = False Then
                retValue = XperiosLanguage.GetLanguageString("HireID", "Hire ID")
            End If
            Return retValue
        End Get
    End Property


    Public ReadOnly Property ProgressedFrom_HireID_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("ProgressedFrom_HireID")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Readonly Then
                        If ProgressedFrom_HireID Is Nothing Then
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
    ''' MaxLength is declared on the attribute only. The getter applies no limit to the text it
    ''' returns.
    ''' </summary>
    <Core.VSEditor("tblTuitionApplicant", "CurrentLevel", MaxLength:=500)>
    Public ReadOnly Property ProgressedFrom_CurrentLevel As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(CurrentLevel Value)"
            End If

            Return ProgressedFrom_TuitionApplicantLK?.CurrentLevel
        End Get
    End Property


    Public ReadOnly Property ProgressedFrom_CurrentLevel_Label As String
        Get
            Dim retValue As String = ""
            If UserGetLabelDsc("ProgressedFrom_CurrentLevel", retValue) = False Then
                retValue = XperiosLanguage.GetLanguageString("CurrentLevel", "Current Level")
            End If
            Return retValue
        End Get
    End Property


    Public ReadOnly Property ProgressedFrom_CurrentLevel_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("ProgressedFrom_CurrentLevel")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Readonly Then
                        ' As with Notes, a Nothing level and an empty level both compare equal to
                        ' "" and are hidden in read-only mode.
                        If ProgressedFrom_CurrentLevel = "" Then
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


    <Core.VSEditor("tblTuitionApplicant", "Activity")>
    Public ReadOnly Property ProgressedFrom_Activity As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Return ProgressedFrom_TuitionApplicantLK?.Activity
        End Get
    End Property


    Public ReadOnly Property ProgressedFrom_Activity_Label As String
        Get
            Dim retValue As String = ""
            If UserGetLabelDsc("ProgressedFrom_Activity", retValue) = False Then
                retValue = XperiosLanguage.GetLanguageString("Activity", "Activity")
            End If
            Return retValue
        End Get
    End Property


    Public ReadOnly Property ProgressedFrom_Activity_Visible As Boolean
        Get


            ' With no user setting, Activity is shown in every view mode. Unlike the nullable Guid
            ' fields, there is no Nothing check here.
            Select Case UserCodeCheckVisibility("ProgressedFrom_Activity")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Readonly Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property


    <Core.VSEditor("tblTuitionApplicant", "TeacherID")>
    Public ReadOnly Property ProgressedFrom_TeacherID As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Return ProgressedFrom_TuitionApplicantLK?.TeacherID
        End Get
    End Property


    Public ReadOnly Property ProgressedFrom_TeacherID_Label As String
        Get
            Dim retValue As String = ""
            If UserGetLabelDsc("ProgressedFrom_TeacherID", retValue) = False Then
                retValue = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If
            Return retValue
        End Get
    End Property


    Public ReadOnly Property ProgressedFrom_TeacherID_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("ProgressedFrom_TeacherID")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Readonly Then
                        ' A teacher reference is hidden in read-only mode only when it is Nothing.
                        ' Any Guid value, including one that matches no teacher, is shown.
                        If ProgressedFrom_TeacherID Is Nothing Then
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


    <Core.VSEditor("tblTuitionApplicant", "Subject")>
    Public ReadOnly Property ProgressedFrom_Subject As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Return ProgressedFrom_TuitionApplicantLK?.Subject
        End Get
    End Property


    Public ReadOnly Property ProgressedFrom_Subject_Label As String
        Get
            Dim retValue As String = ""
            If UserGetLabelDsc("ProgressedFrom_Subject", retValue) = False Then
                retValue = XperiosLanguage.GetLanguageString("Subject", "Subject")
            End If
            Return retValue
        End Get
    End Property


    Public ReadOnly Property ProgressedFrom_Subject_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("ProgressedFrom_Subject")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Readonly Then
                        If ProgressedFrom_Subject Is Nothing Then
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


    <Core.VSEditor("tblTuitionApplicant", "ActivityRate")>
    Public ReadOnly Property ProgressedFrom_ActivityRate As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Return ProgressedFrom_TuitionApplicantLK?.ActivityRate
        End Get
    End Property


    Public ReadOnly Property ProgressedFrom_ActivityRate_Label As String
        Get
            Dim retValue As String = ""
            If UserGetLabelDsc("ProgressedFrom_ActivityRate", retValue) = False Then
                retValue = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return retValue
        End Get
    End Property


    Public ReadOnly Property ProgressedFrom_ActivityRate_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("ProgressedFrom_ActivityRate")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Readonly Then
                        If ProgressedFrom_ActivityRate Is Nothing Then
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


    <Core.VSEditor("tblTuitionApplicant", "VATCode")>
    Public ReadOnly Property ProgressedFrom_VATCode As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Return ProgressedFrom_TuitionApplicantLK?.VATCode
        End Get
    End Property


    Public ReadOnly Property ProgressedFrom_VATCode_Label As String
        Get
            Dim retValue As String = ""
            If UserGetLabelDsc("ProgressedFrom_VATCode", retValue) = False Then
                retValue = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return retValue
        End Get
    End Property


    Public ReadOnly Property ProgressedFrom_VATCode_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("ProgressedFrom_VATCode")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Readonly Then
                        If ProgressedFrom_VATCode Is Nothing Then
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
    ''' The design-mode sample is 1 rather than 0, so the rate would pass the read-only zero check
    ''' in the designer.
    ''' </summary>
    <Core.VSEditor("tblTuitionApplicant", "VATRate")>
    Public ReadOnly Property ProgressedFrom_VATRate As Single
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If

            Return ProgressedFrom_TuitionApplicantLK?.VATRate
        End Get
    End Property

    ''' <summary>
    ''' No HasValue check is needed here because VATRate is a non-nullable Single. The built-in text
    ''' is always produced when there is no user value.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_VATRate_Formatted As String
        Get
            Dim retValue As String = ""
            Dim bFound As Boolean = UserGetFormattedValue("ProgressedFrom_VATRate", retValue)
            If bFound = False Then
                ' No format string and no provider are given, so the current culture decides the
                ' decimal separator. For example, a Single of 17.5 becomes "17.5", or "17,5" under
                ' a culture that uses a comma. No fixed number of decimal places is applied.
                retValue = String.Format("{0}", ProgressedFrom_VATRate)
            End If
            Return retValue
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_VATRate_Label As String
        Get
            Dim retValue As String = ""
            If UserGetLabelDsc("ProgressedFrom_VATRate", retValue) = False Then
                retValue = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If
            Return retValue
        End Get
    End Property


    Public ReadOnly Property ProgressedFrom_VATRate_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("ProgressedFrom_VATRate")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Readonly Then
                        ' A rate of exactly 0 hides the field in read-only mode, so a real zero
                        ' rate is hidden just like an unset one. A user setting of Show is the
                        ' only way to display it.
                        If ProgressedFrom_VATRate() = 0 Then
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
    ''' The design-mode sample of 1 formats as one unit of the current culture's currency.
    ''' </summary>
    <Core.VSEditor("tblTuitionApplicant", "Fee")>
    Public ReadOnly Property ProgressedFrom_Fee As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If

            Return ProgressedFrom_TuitionApplicantLK?.Fee
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Fee_Formatted As String
        Get
            Dim retValue As String = ""
            Dim bFound As Boolean = UserGetFormattedValue("ProgressedFrom_Fee", retValue)
            If bFound = False Then
                ' "c" takes the currency symbol, grouping and decimal places from the thread's
                ' current culture. For example, 1234.5 under en-GB gives "£1,234.50". A zero fee
                ' still gives "£0.00", so hiding it is left to ProgressedFrom_Fee_Visible.
                retValue = String.Format("{0:c}", ProgressedFrom_Fee)
            End If
            Return retValue
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Fee_Label As String
        Get
            Dim retValue As String = ""
            If UserGetLabelDsc("ProgressedFrom_Fee", retValue) = False Then
                retValue = XperiosLanguage.GetLanguageString("Fee", "Fee")
            End If
            Return retValue
        End Get
    End Property


    Public ReadOnly Property ProgressedFrom_Fee_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("ProgressedFrom_Fee")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Readonly Then
                        ' A zero fee is hidden in read-only mode even when the earlier application
                        ' really had no fee. Show in the user settings overrides this.
                        If ProgressedFrom_Fee() = 0 Then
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
    ''' Each bursary reference and its amount carry separate user-setting keys and separate
    ''' visibility checks. Hiding one does not hide the other.
    ''' </summary>
    <Core.VSEditor("tblTuitionApplicant", "Bursary1")>
    Public ReadOnly Property ProgressedFrom_Bursary1 As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Return ProgressedFrom_TuitionApplicantLK?.Bursary1
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Bursary1_Label As String
        Get
            Dim retValue As String = ""
            If UserGetLabelDsc("ProgressedFrom_Bursary1", retValue) = False Then
                retValue = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If
            Return retValue
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Bursary1_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("ProgressedFrom_Bursary1")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Readonly Then
                        If ProgressedFrom_Bursary1 Is Nothing Then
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

    <Core.VSEditor("tblTuitionApplicant", "Bursary1Amt")>
    Public ReadOnly Property ProgressedFrom_Bursary1Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If

            Return ProgressedFrom_TuitionApplicantLK?.Bursary1Amt
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Bursary1Amt_Formatted As String
        Get
            Dim retValue As String = ""
            Dim bFound As Boolean = UserGetFormattedValue("ProgressedFrom_Bursary1Amt", retValue)
            If bFound = False Then
                ' Same currency formatting as the fee, using the current culture. For example, 250
                ' under en-GB gives "£250.00".
                retValue = String.Format("{0:c}", ProgressedFrom_Bursary1Amt)
            End If
            Return retValue
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Bursary1Amt_Label As String
        Get
            Dim retValue As String = ""
            If UserGetLabelDsc("ProgressedFrom_Bursary1Amt", retValue) = False Then
                retValue = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            End If
            Return retValue
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Bursary1Amt_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("ProgressedFrom_Bursary1Amt")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Readonly Then
                        ' A zero amount is hidden in read-only mode. The Bursary1 reference has
                        ' its own check, so a bursary can appear while its amount of 0 stays
                        ' hidden.
                        If ProgressedFrom_Bursary1Amt() = 0 Then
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
    ''' Same pattern as Bursary1. The reference is hidden in read-only mode only when it is Nothing.
    ''' </summary>
    <Core.VSEditor("tblTuitionApplicant", "Bursary2")>
    Public ReadOnly Property ProgressedFrom_Bursary2 As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Return ProgressedFrom_TuitionApplicantLK?.Bursary2
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Bursary2_Label As String
        Get
            Dim retValue As String = ""
            If UserGetLabelDsc("ProgressedFrom_Bursary2", retValue) = False Then
                retValue = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If
            Return retValue
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Bursary2_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("ProgressedFrom_Bursary2")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Readonly Then
                        If ProgressedFrom_Bursary2 Is Nothing Then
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

    <Core.VSEditor("tblTuitionApplicant", "Bursary2Amt")>
    Public ReadOnly Property ProgressedFrom_Bursary2Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If

            Return ProgressedFrom_TuitionApplicantLK?.Bursary2Amt
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Bursary2Amt_Formatted As String
        Get
            Dim retValue As String = ""
            Dim bFound As Boolean = UserGetFormattedValue("ProgressedFrom_Bursary2Amt", retValue)
            If bFound = False Then
                ' Same currency formatting as Bursary1Amt. A zero amount still produces text here;
                ' only _Visible hides it.
                retValue = String.Format("{0:c}", ProgressedFrom_Bursary2Amt)
            End If
            Return retValue
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Bursary2Amt_Label As String
        Get
            Dim retValue As String = ""
            If UserGetLabelDsc("ProgressedFrom_Bursary2Amt", retValue) = False Then
                retValue = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            End If
            Return retValue
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Bursary2Amt_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("ProgressedFrom_Bursary2Amt")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Readonly Then
                        ' Same rule as Bursary1Amt. A zero amount is hidden in read-only mode,
                        ' independently of whether Bursary2 itself is shown.
                        If ProgressedFrom_Bursary2Amt() = 0 Then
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
    ''' Remission is hidden in read-only mode only when it is Nothing. There is no amount field
    ''' paired with it here.
    ''' </summary>
    <Core.VSEditor("tblTuitionApplicant", "Remission")>
    Public ReadOnly Property ProgressedFrom_Remission As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Return ProgressedFrom_TuitionApplicantLK?.Remission
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Remission_Label As String
        Get
            Dim retValue As String = ""
            If UserGetLabelDsc("ProgressedFrom_Remission", retValue) = False Then
                retValue = XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If
            Return retValue
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_Remission_Visible As Boolean
        Get


            Select Case UserCodeCheckVisibility("ProgressedFrom_Remission")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Readonly Then
                        If ProgressedFrom_Remission Is Nothing Then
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


End Class
