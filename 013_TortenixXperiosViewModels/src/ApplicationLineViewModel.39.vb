' Exposes read-only columns for an application line, each copied from the tuition applicant record
' reached through TransferedFrom_TuitionApplicantLK, and pairs each column with a label, a
' visibility flag and, for numeric columns, formatted text. Every value property reads through the
' null-conditional operator, so a missing lookup gives Nothing or zero rather than an exception,
' and in design mode it returns a fixed sample instead. Label and Formatted properties first ask
' UserGetLabelDsc or UserGetFormattedValue for an override keyed by NameOf of the value property,
' and fall back to the language lookup or a built-in format string when the call returns False.
' Visible properties ask UserCodeCheckVisibility for that same key; for Dynamic columns, most hide
' an empty value only in View mode. Because every key comes from NameOf, renaming a value property
' also changes the key the override and visibility calls receive.
Option Explicit On
Option Strict On
Option Infer On

Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports System.ComponentModel

Partial Public Class ApplicationLineViewModel

#Region "Columns-HireID"
    ''' <summary>
    ''' The label is resolved in two steps: a per-column override from UserGetLabelDsc, keyed by the
    ''' property name, and then the language lookup with key "HireID" when no override is reported.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_HireID_Label As String
        Get
            Dim res As String = ""
            ' When UserGetLabelDsc returns True, res is returned as that call left it; only a
            ' False result replaces it with the language string.
            If UserGetLabelDsc(NameOf(TransferedFrom_HireID), res) = False Then
                res = XperiosLanguage.GetLanguageString("HireID", "Hire ID")
            End If
            Return res
        End Get
    End Property
    ''' <summary>
    ''' Visibility combines a per-column setting with the current view mode, so the same column can
    ''' be shown while editing and hidden while viewing.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_HireID_Visible As Boolean
        Get
            Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(TransferedFrom_HireID))
            ' NotVisible and Visible are fixed answers; only Dynamic depends on the data and on
            ' ViewMode.
            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    ' Under Dynamic, only View mode checks the value; every other ViewModeEnum
                    ' value shows the column even when it is empty.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode an absent HireID hides the column, so a line with no
                            ' value shows no empty field.
                            If TransferedFrom_HireID Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                ' Any CheckVisibilityEnum value not listed above hides the column.
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Columns-CurrentLevel"

    ''' <summary>
    ''' The attribute links this property to the CurrentLevel column of tblTuitionApplicant, with
    ''' MaxLength 500; using NameOf keeps the column name in step if
    ''' LKTuitionApplicantViewModel.CurrentLevel is renamed.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", NameOf(LKTuitionApplicantViewModel.CurrentLevel), MaxLength:=500)>
    Public ReadOnly Property TransferedFrom_CurrentLevel As String
        Get
            ' Design mode returns a visible sample string so a designer surface shows text without
            ' a loaded lookup record.
            If Bootstrapper.IsDesignMode Then Return "(CurrentLevel Value)"
            ' Yields Nothing when either the lookup record or its CurrentLevel is missing.
            Return Me.TransferedFrom_TuitionApplicantLK?.CurrentLevel
        End Get
    End Property

    ''' <summary>
    ''' Override first, then the language string for key "CurrentLevel", in the same pattern as the
    ''' other label properties.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_CurrentLevel_Label As String
        Get
            Dim res As String = ""
            If UserGetLabelDsc(NameOf(TransferedFrom_CurrentLevel), res) = False Then
                res = XperiosLanguage.GetLanguageString("CurrentLevel", "Current Level")
            End If
            Return res
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_CurrentLevel_Visible As Boolean
        Get
            Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(TransferedFrom_CurrentLevel))
            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' VB string equality treats Nothing as equal to "", so both a missing
                            ' lookup and an empty CurrentLevel hide the column in View mode.
                            If TransferedFrom_CurrentLevel = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region '"CurrentLevel"


#Region "Columns-Activity"

    ''' <summary>
    ''' Unlike most columns here, Activity is a non-nullable Guid, so absence is expressed by a
    ''' fallback value rather than Nothing.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", NameOf(LKTuitionApplicantViewModel.Activity))>
    Public ReadOnly Property TransferedFrom_Activity As Guid
        Get
            ' Design mode returns a fixed parsed GUID as a sample value.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The null-conditional read lifts Activity to Guid?, and If substitutes Guid.Empty
            ' when the lookup record is missing.
            Return If(Me.TransferedFrom_TuitionApplicantLK?.Activity, Guid.Empty)
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Activity_Label As String
        Get
            Dim res As String = ""
            If UserGetLabelDsc(NameOf(TransferedFrom_Activity), res) = False Then
                res = XperiosLanguage.GetLanguageString("Activity", "Activity")
            End If
            Return res
        End Get
    End Property
    ''' <summary>
    ''' Dynamic visibility for Activity ignores the value: the column is shown in every view mode,
    ''' including View mode with an empty Activity.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_Activity_Visible As Boolean
        Get
            Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(TransferedFrom_Activity))
            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    ' The view mode is read here but plays no part in the result.
                    Dim currentViewMode As TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    Return True
                ' Values outside the three listed cases hide the column, as in the other Visible
                ' properties.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region '"Activity"


#Region "Columns-TeacherID"

    ''' <summary>
    ''' TeacherID stays nullable, so a missing lookup or a missing teacher both give Nothing.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", NameOf(LKTuitionApplicantViewModel.TeacherID))>
    Public ReadOnly Property TransferedFrom_TeacherID As Guid?
        Get
            ' Design mode returns a non-Nothing sample, so under Dynamic in View mode the column
            ' is shown.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' No fallback is applied; the lookup's TeacherID is passed through, or Nothing when
            ' the lookup is absent.
            Return Me.TransferedFrom_TuitionApplicantLK?.TeacherID
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_TeacherID_Label As String
        Get
            Dim res As String = ""
            If UserGetLabelDsc(NameOf(TransferedFrom_TeacherID), res) = False Then
                res = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If
            Return res
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_TeacherID_Visible As Boolean
        Get
            Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(TransferedFrom_TeacherID))
            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' For example, with Dynamic visibility in View mode and a lookup whose
                            ' TeacherID is Nothing, this returns False; the same line in any other
                            ' mode returns True.
                            If TransferedFrom_TeacherID Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region '"TeacherID"


#Region "Columns-Subject"

    ''' <summary>
    ''' Subject is a nullable Guid taken from the lookup record, marked with the attribute for the
    ''' Subject column of tblTuitionApplicant.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", NameOf(LKTuitionApplicantViewModel.Subject))>
    Public ReadOnly Property TransferedFrom_Subject As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing when the lookup record is absent or its Subject is unset.
            Return TransferedFrom_TuitionApplicantLK?.Subject
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Subject_Label As String
        Get
            Dim res As String = ""
            If UserGetLabelDsc(NameOf(TransferedFrom_Subject), res) = False Then
                res = XperiosLanguage.GetLanguageString("Subject", "Subject")
            End If
            Return res
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Subject_Visible As Boolean
        Get
            Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(TransferedFrom_Subject))
            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' An unset Subject hides the column only in View mode.
                            If TransferedFrom_Subject Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region '"Subject"


#Region "Columns-ActivityRate"

    ''' <summary>
    ''' ActivityRate is read as a nullable Guid from the lookup record.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", NameOf(LKTuitionApplicantViewModel.ActivityRate))>
    Public ReadOnly Property TransferedFrom_ActivityRate As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Passed through unchanged, or Nothing when the lookup is missing.
            Return TransferedFrom_TuitionApplicantLK?.ActivityRate
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_ActivityRate_Label As String
        Get
            Dim res As String = ""
            If UserGetLabelDsc(NameOf(TransferedFrom_ActivityRate), res) = False Then
                res = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return res
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_ActivityRate_Visible As Boolean
        Get
            Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(TransferedFrom_ActivityRate))
            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' View mode hides the column when no ActivityRate is present; other
                            ' modes keep it shown.
                            If TransferedFrom_ActivityRate Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region '"ActivityRate"


#Region "Columns-VATCode"

    ''' <summary>
    ''' VATCode is read as a nullable Guid from the lookup record.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", NameOf(LKTuitionApplicantViewModel.VATCode))>
    Public ReadOnly Property TransferedFrom_VATCode As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The If operator here returns the lookup's VATCode, or Nothing when the lookup or its
            ' VATCode is missing.
            Return If(TransferedFrom_TuitionApplicantLK?.VATCode, Nothing)
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_VATCode_Label As String
        Get
            Dim res As String = ""
            If UserGetLabelDsc(NameOf(TransferedFrom_VATCode), res) = False Then
                res = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return res
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_VATCode_Visible As Boolean
        Get
            Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(TransferedFrom_VATCode))
            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' An absent VATCode hides the column in View mode under Dynamic
                            ' visibility.
                            If TransferedFrom_VATCode Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region '"VATCode"


#Region "Columns-VATRate"

    ''' <summary>
    ''' VATRate is a Single, so absence is represented as 0 rather than Nothing.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", NameOf(LKTuitionApplicantViewModel.VATRate))>
    Public ReadOnly Property TransferedFrom_VATRate As Single
        Get
            ' Design mode returns 1 so that the Dynamic check in View mode sees a non-zero rate
            ' and shows the column.
            If Bootstrapper.IsDesignMode Then Return 1
            ' A missing lookup gives 0, which is then indistinguishable from a stored rate of
            ' zero.
            Return If(TransferedFrom_TuitionApplicantLK?.VATRate, 0)
        End Get
    End Property

    ''' <summary>
    ''' Formatted text first comes from UserGetFormattedValue keyed by the value property's name;
    ''' only a False result falls back to plain string interpolation.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_VATRate_Formatted As String
        Get
            Dim res As String = ""
            If UserGetFormattedValue(NameOf(TransferedFrom_VATRate), res) = False Then
                ' Interpolation uses the current culture, so a rate of 0.2 becomes "0.2" or "0,2"
                ' depending on the decimal separator in use.
                res = $"{TransferedFrom_VATRate}"
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_VATRate_Label As String
        Get
            Dim res As String = ""
            If UserGetLabelDsc(NameOf(TransferedFrom_VATRate), res) = False Then
                res = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If
            Return res
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_VATRate_Visible As Boolean
        Get
            Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(TransferedFrom_VATRate))
            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Exact comparison with 0.0F: a missing lookup or a stored zero hides
                            ' the column in View mode, while any non-zero rate, even 0.01, shows
                            ' it.
                            If TransferedFrom_VATRate = 0.0F Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region '"VATRate"


#Region "Columns-Fee"

    ''' <summary>
    ''' Fee is a Decimal taken from the lookup record, with 0 standing in for a missing record.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", NameOf(LKTuitionApplicantViewModel.Fee))>
    Public ReadOnly Property TransferedFrom_Fee As Decimal
        Get
            ' Design mode returns Decimal.One so the currency format and the Dynamic check both
            ' have a non-zero sample.
            If Bootstrapper.IsDesignMode Then Return Decimal.One
            ' The If operator returns the lookup's Fee, or 0 when the lookup record is missing.
            Return If(Me.TransferedFrom_TuitionApplicantLK?.Fee, 0)
        End Get
    End Property

    ''' <summary>
    ''' Override text from UserGetFormattedValue wins; otherwise the fee is formatted as currency.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_Fee_Formatted As String
        Get
            Dim res As String = ""
            If UserGetFormattedValue(NameOf(TransferedFrom_Fee), res) = False Then
                ' The "c" specifier uses the current culture's currency symbol and decimal places,
                ' so 1250.5 formats as "$1,250.50" under en-US.
                res = String.Format("{0:c}", TransferedFrom_Fee)
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Fee_Label As String
        Get
            Dim res As String = ""
            If UserGetLabelDsc(NameOf(TransferedFrom_Fee), res) = False Then
                res = XperiosLanguage.GetLanguageString("Fee", "Fee")
            End If
            Return res
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Fee_Visible As Boolean
        Get
            Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(TransferedFrom_Fee))
            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A Fee of exactly 0, including the fallback for a missing lookup,
                            ' hides the column in View mode; 250 would show it.
                            If TransferedFrom_Fee = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region '"Fee"


#Region "Columns-Bursary1"

    ''' <summary>
    ''' Bursary1 is a nullable Guid from the lookup record; its amount is exposed separately as
    ''' TransferedFrom_Bursary1Amt.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", NameOf(LKTuitionApplicantViewModel.Bursary1))>
    Public ReadOnly Property TransferedFrom_Bursary1 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Gives Nothing when the lookup record or its Bursary1 is missing.
            Return If(TransferedFrom_TuitionApplicantLK?.Bursary1, Nothing)
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Bursary1_Label As String
        Get
            Dim res As String = ""
            If UserGetLabelDsc(NameOf(TransferedFrom_Bursary1), res) = False Then
                res = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If
            Return res
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Bursary1_Visible As Boolean
        Get
            Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(TransferedFrom_Bursary1))
            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' An absent Bursary1 hides the column in View mode; the amount column
                            ' is checked independently against zero.
                            If TransferedFrom_Bursary1 Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region '"Bursary1"


#Region "Columns-Bursary1Amt"

    ''' <summary>
    ''' Bursary1Amt is a Decimal, so a missing lookup record reads as 0.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", NameOf(LKTuitionApplicantViewModel.Bursary1Amt))>
    Public ReadOnly Property TransferedFrom_Bursary1Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return Decimal.One
            ' Falls back to 0 when the lookup record is missing, matching the zero test in the
            ' Visible property.
            Return If(TransferedFrom_TuitionApplicantLK?.Bursary1Amt, 0)
        End Get
    End Property

    ''' <summary>
    ''' Tries UserGetFormattedValue first, then falls back to currency formatting in the current
    ''' culture.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_Bursary1Amt_Formatted As String
        Get
            Dim res As String = ""
            If UserGetFormattedValue(NameOf(TransferedFrom_Bursary1Amt), res) = False Then
                res = String.Format("{0:c}", TransferedFrom_Bursary1Amt)
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Bursary1Amt_Label As String
        Get
            Dim res As String = ""
            If UserGetLabelDsc(NameOf(TransferedFrom_Bursary1Amt), res) = False Then
                res = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1Amt")
            End If
            Return res
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Bursary1Amt_Visible As Boolean
        Get
            Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(TransferedFrom_Bursary1Amt))
            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A zero amount hides the column in View mode even when Bursary1
                            ' itself is set, since each column is checked on its own value.
                            If TransferedFrom_Bursary1Amt = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region '"Bursary1Amt"


#Region "Columns-Bursary2"

    ''' <summary>
    ''' Bursary2 follows the same nullable Guid pattern as Bursary1, read from the same lookup
    ''' record.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", NameOf(LKTuitionApplicantViewModel.Bursary2))>
    Public ReadOnly Property TransferedFrom_Bursary2 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing when the lookup or its Bursary2 is missing.
            Return If(Me.TransferedFrom_TuitionApplicantLK?.Bursary2, Nothing)
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Bursary2_Label As String
        Get
            Dim res As String = ""
            If UserGetLabelDsc(NameOf(TransferedFrom_Bursary2), res) = False Then
                res = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If
            Return res
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Bursary2_Visible As Boolean
        Get
            Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(TransferedFrom_Bursary2))
            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode under Dynamic, an absent Bursary2 hides the column.
                            If TransferedFrom_Bursary2 Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region '"Bursary2"


#Region "Columns-Bursary2Amt"

    ''' <summary>
    ''' Bursary2Amt is a Decimal with 0 standing in for a missing lookup record.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", NameOf(LKTuitionApplicantViewModel.Bursary2Amt))>
    Public ReadOnly Property TransferedFrom_Bursary2Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return Decimal.One
            ' The If operator supplies 0 when the lookup record is missing.
            Return If(Me.TransferedFrom_TuitionApplicantLK?.Bursary2Amt, 0)
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Bursary2Amt_Formatted As String
        Get
            Dim res As String = ""
            If UserGetFormattedValue(NameOf(TransferedFrom_Bursary2Amt), res) = False Then
                ' Currency format from the current culture is used only when no override text is
                ' reported.
                res = String.Format("{0:c}", TransferedFrom_Bursary2Amt)
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Bursary2Amt_Label As String
        Get
            Dim res As String = ""
            If UserGetLabelDsc(NameOf(TransferedFrom_Bursary2Amt), res) = False Then
                res = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2Amt")
            End If
            Return res
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Bursary2Amt_Visible As Boolean
        Get
            Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(TransferedFrom_Bursary2Amt))
            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' For example, an amount of 0 hides the column in View mode, while
                            ' 75.25 shows it; in edit modes it is shown either way.
                            If TransferedFrom_Bursary2Amt = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region '"Bursary2Amt"


#Region "Columns-Remission"

    ''' <summary>
    ''' Remission is a nullable Guid read from the lookup record.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", NameOf(LKTuitionApplicantViewModel.Remission))>
    Public ReadOnly Property TransferedFrom_Remission As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Passed through, or Nothing when the lookup record or its Remission is missing.
            Return If(Me.TransferedFrom_TuitionApplicantLK?.Remission, Nothing)
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Remission_Label As String
        Get
            Dim res As String = ""
            If UserGetLabelDsc(NameOf(TransferedFrom_Remission), res) = False Then
                res = XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If
            Return res
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Remission_Visible As Boolean
        Get
            Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(TransferedFrom_Remission))
            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' An absent Remission hides the column only in View mode.
                            If TransferedFrom_Remission Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region '"Remission"


#Region "Columns-RemissionAmt"


#End Region '"RemissionAmt"


#Region "Columns-Subsidy"

    ''' <summary>
    ''' Subsidy is a nullable Guid read from the lookup record.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", NameOf(LKTuitionApplicantViewModel.Subsidy))>
    Public ReadOnly Property TransferedFrom_Subsidy As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing when the lookup record or its Subsidy is missing.
            Return If(Me.TransferedFrom_TuitionApplicantLK?.Subsidy, Nothing)
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_Subsidy_Label As String
        Get
            Dim res As String = ""
            If UserGetLabelDsc(NameOf(TransferedFrom_Subsidy), res) = False Then
                res = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If
            Return res
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Subsidy_Visible As Boolean
        Get
            Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility(NameOf(TransferedFrom_Subsidy))
            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Dynamic
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode an absent Subsidy hides the column; all other modes
                            ' show it.
                            If TransferedFrom_Subsidy Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region '"Subsidy"


#Region "Columns-SubsidyAmt"

#End Region '"SubsidyAmt"

End Class
