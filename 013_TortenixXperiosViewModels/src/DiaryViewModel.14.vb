' Presents the diary record reached through the OriginalDiaryID lookup as a set of read-only,
' bindable properties: each column gets a value, a label and a visibility flag, and some also get
' formatted text. Every value getter returns a fixed sample in design mode and otherwise reads the
' looked-up record once, falling back to Nothing when it is absent. Label, formatted and
' visibility getters first ask per-property hooks keyed by the property's name as a string, and
' only use their built-in defaults when the hook declines. These defaults are language-table text,
' culture-based currency and date formats, and a rule that hides empty values in list-item rows.
' The string keys must be kept in step with the property names, or any override attached to them
' stops applying.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models.OrganisationalHierarchy.Presentation
Imports Tortenix.Xperios.Models.TeacherUtilisation.LK

Partial Public Class DiaryViewModel

#Region " Declarations "

#End Region

#Region " PROTECTED ATTRIBUTES "

    ''' <summary>
    ''' Cost of the looked-up diary record. The attribute binds it to the Cost column of tblDiary.
    ''' There is no setter, so outside design mode the value follows the lookup alone.
    ''' </summary>
    <VSEditor("tblDiary", "Cost")> Public ReadOnly Property OriginalDiaryID_Cost As Decimal
        Get
            ' Design mode returns a non-zero sample of 1 before the lookup is read, so a designer
            ' surface shows an amount that the list-mode zero test would not hide.
            If Bootstrapper.IsDesignMode = True Then Return 1D
            ' The lookup is read once into a local, so the null test and the member read below act
            ' on the same object.
            Dim item = OriginalDiaryID_DiaryLK
            ' Under Option Strict On with a Decimal result, the Nothing branch becomes 0D. A
            ' missing lookup therefore reads as a zero cost instead of failing, and callers cannot
            ' tell it apart from a stored zero.
            Return If(item Is Nothing, Nothing, item.Cost)
        End Get
    End Property
    ''' <summary>
    ''' Display string for Cost, for views that want text rather than the raw Decimal.
    ''' </summary>
    Public ReadOnly Property OriginalDiaryID_Cost_Formatted As String
        Get
            ' Starts empty, so the hook call below has a defined value to work from.
            Dim formattedValue = ""
            ' The hook is keyed by the value property's name without the _Formatted suffix. A True
            ' answer skips the default, and whatever formattedValue then holds is returned
            ' unchanged.
            If Me.UserGetFormattedValue("OriginalDiaryID_Cost", formattedValue) = False Then

                ' The c specifier follows the current culture, so 12.5 becomes $12.50 under en-US.
                ' A missing lookup shows that culture's zero amount rather than blank text.
                formattedValue = $"{OriginalDiaryID_Cost:c}"
            End If
            Return formattedValue
        End Get
    End Property
    ''' <summary>
    ''' Caption for the Cost field.
    ''' </summary>
    Public ReadOnly Property OriginalDiaryID_Cost_Label() As String
        Get
            Dim label As String = ""
            ' A hook-supplied label wins. Otherwise the language table is asked for the Cost key,
            ' with Cost as the text to use when no translation exists.
            If Me.UserGetLabelDsc("OriginalDiaryID_Cost", label) = False Then
                label = XperiosLanguage.GetLanguageString("Cost", "Cost")
            End If
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Decides whether the Cost field is shown.
    ''' </summary>
    Public ReadOnly Property OriginalDiaryID_Cost_Visible() As Boolean
        Get
            ' An explicit Hide or Show from the hook is final. Only Notspecified reaches the
            ' default rule, and any other enum value hides the field.
            Select Case Me.UserCodeCheckVisibility("OriginalDiaryID_Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' By default only list-item rows test the content; every other view mode shows
                    ' the field even when it is empty.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ListItemMode
                            ' A zero cost hides the field in list rows, and this includes the zero
                            ' produced when the lookup is missing.
                            If OriginalDiaryID_Cost = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Payment type as a code string. MaxLength 1 in the attribute matches the single letters that
    ''' the formatter below recognises.
    ''' </summary>
    <VSEditor("tblDiary", "PaymentType", MaxLength:=1)> Public ReadOnly Property OriginalDiaryID_PaymentType() As String
        Get
            ' Design mode returns the A code, so the designer shows the Adhoc Payment text from
            ' the formatter.
            If Bootstrapper.IsDesignMode = True Then Return "A"
            Dim item = OriginalDiaryID_DiaryLK
            ' A missing lookup takes the Nothing branch. Both the formatter and the list-mode
            ' visibility test below handle that case without throwing.
            Return If(item Is Nothing, Nothing, item.PaymentType)
        End Get
    End Property
    ''' <summary>
    ''' Turns the stored payment code into readable text.
    ''' </summary>
    Public ReadOnly Property OriginalDiaryID_PaymentType_Formatted() As String
        Get
            Dim formattedValue = ""
            ' The hook is asked first under the value property's name. Only a False answer falls
            ' through to the built-in mapping.
            If Me.UserGetFormattedValue("OriginalDiaryID_PaymentType", formattedValue) = False Then
                ' A Nothing code is caught before the Select, so it gives empty text rather than
                ' reaching the Case tests.
                If OriginalDiaryID_PaymentType Is Nothing Then
                    formattedValue = ""
                Else
                    ' Codes map exactly: A gives Adhoc Payment, C gives Contract, N gives None.
                    ' Any other string gives empty text. These texts are fixed here and do not
                    ' pass through the language table.
                    Select Case OriginalDiaryID_PaymentType
                        Case "A"
                            formattedValue = "Adhoc Payment"
                        Case "C"
                            formattedValue = "Contract"
                        Case "N"
                            formattedValue = "None"
                        Case Else
                            formattedValue = ""
                    End Select
                End If
            End If
            Return formattedValue
        End Get
    End Property
    ''' <summary>
    ''' Caption for the payment type field.
    ''' </summary>
    Public ReadOnly Property OriginalDiaryID_PaymentType_Label() As String
        Get
            Dim label As String = ""
            ' The hook label wins. Otherwise the PaymentType language key is used, with Payment
            ' Type as the fallback text.
            If Me.UserGetLabelDsc("OriginalDiaryID_PaymentType", label) = False Then
                label = XperiosLanguage.GetLanguageString("PaymentType", "Payment Type")
            End If
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Decides whether the payment type field is shown.
    ''' </summary>
    Public ReadOnly Property OriginalDiaryID_PaymentType_Visible() As Boolean
        Get
            ' Hide and Show from the hook are final. Notspecified falls to the default rule, and
            ' any other value hides.
            Select Case Me.UserCodeCheckVisibility("OriginalDiaryID_PaymentType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ListItemMode
                            ' VB string equality treats Nothing as equal to "", so both an empty
                            ' code and a missing lookup hide the field in list rows. A code such
                            ' as N still shows, even though it formats as None.
                            If OriginalDiaryID_PaymentType = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the Adhoc Payment option, under its own hook key. There is no view-mode or
    ''' content test, so an unspecified answer always shows the option.
    ''' </summary>
    Public ReadOnly Property OriginalDiaryID_PaymentType_AdhocPayment_Visible() As Boolean
        Get
            ' The key names the option, not the field, so hiding the whole PaymentType field does
            ' not change this flag.
            Select Case Me.UserCodeCheckVisibility("OriginalDiaryID_PaymentType_AdhocPayment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Contract option visibility follows the same rule: only Hide or an unrecognised enum value
    ''' turns it off.
    ''' </summary>
    Public ReadOnly Property OriginalDiaryID_PaymentType_Contract_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("OriginalDiaryID_PaymentType_Contract")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' None option visibility follows the same rule. The three option flags are independent of each
    ''' other and of the current code, and none of them changes the formatter's output.
    ''' </summary>
    Public ReadOnly Property OriginalDiaryID_PaymentType_None_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("OriginalDiaryID_PaymentType_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Teacher contract identifier from the lookup as a nullable GUID. The attribute binds it to
    ''' the TeacherContract column.
    ''' </summary>
    <VSEditor("tblDiary", "TeacherContract")> Public ReadOnly Property OriginalDiaryID_TeacherContract() As Nullable(Of Guid)
        Get
            ' Design mode returns a fixed GUID parsed from a constant instead of a real
            ' identifier.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim item = OriginalDiaryID_DiaryLK
            ' The lookup is dereferenced only when present, so a missing record never throws here.
            Return If(item Is Nothing, Nothing, item.TeacherContract)
        End Get
    End Property
    ''' <summary>
    ''' Caption for the teacher contract field.
    ''' </summary>
    Public ReadOnly Property OriginalDiaryID_TeacherContract_Label() As String
        Get
            Dim label As String = ""
            ' The hook label wins. Otherwise the TeacherContract language key is used, with
            ' Teacher Contract as the fallback text.
            If Me.UserGetLabelDsc("OriginalDiaryID_TeacherContract", label) = False Then
                label = XperiosLanguage.GetLanguageString("TeacherContract", "Teacher Contract")
            End If
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Decides whether the teacher contract field is shown.
    ''' </summary>
    Public ReadOnly Property OriginalDiaryID_TeacherContract_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("OriginalDiaryID_TeacherContract")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ListItemMode
                            ' GUID fields test emptiness with Is Nothing instead of comparing with
                            ' zero. Any result that has a value, whatever that GUID is, counts as
                            ' present and stays visible in list rows.
                            If OriginalDiaryID_TeacherContract Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Adhoc payment amount, a Decimal read the same way as Cost.
    ''' </summary>
    <VSEditor("tblDiary", "AdhocPayment")> Public ReadOnly Property OriginalDiaryID_AdhocPayment As Decimal
        Get
            ' Design mode returns the same sample of 1 as Cost, for the same reason.
            If Bootstrapper.IsDesignMode = True Then Return 1D
            Dim item = OriginalDiaryID_DiaryLK
            ' A missing lookup becomes 0D through the Nothing branch, the same as a stored zero.
            Return If(item Is Nothing, Nothing, item.AdhocPayment)
        End Get
    End Property
    ''' <summary>
    ''' Currency text for the adhoc amount.
    ''' </summary>
    Public ReadOnly Property OriginalDiaryID_AdhocPayment_Formatted As String
        Get
            Dim formattedValue = ""
            ' The hook key is the value property's name. A True answer bypasses the currency
            ' default.
            If Me.UserGetFormattedValue("OriginalDiaryID_AdhocPayment", formattedValue) = False Then

                ' Uses the same culture-driven currency format as Cost, so 40 becomes $40.00 under
                ' en-US.
                formattedValue = $"{OriginalDiaryID_AdhocPayment:c}"
            End If
            Return formattedValue
        End Get
    End Property
    Public ReadOnly Property OriginalDiaryID_AdhocPayment_Label() As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc("OriginalDiaryID_AdhocPayment", label) = False Then
                ' The AdhocPayment language key falls back to Adhoc Payment. This is the same text
                ' the PaymentType formatter hard-codes for code A, but here it can be translated.
                label = XperiosLanguage.GetLanguageString("AdhocPayment", "Adhoc Payment")
            End If
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Decides whether the adhoc amount field is shown.
    ''' </summary>
    Public ReadOnly Property OriginalDiaryID_AdhocPayment_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("OriginalDiaryID_AdhocPayment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ListItemMode
                            ' A zero amount hides in list rows. A row with code A and no amount
                            ' therefore shows its payment type but not the amount.
                            If OriginalDiaryID_AdhocPayment = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Travel distance as a Single. The attribute binds it to the TravelDistance column.
    ''' </summary>
    <VSEditor("tblDiary", "TravelDistance")> Public ReadOnly Property OriginalDiaryID_TravelDistance As Single
        Get
            ' Design mode returns 1.0F, so the sample is non-zero and visible in list mode.
            If Bootstrapper.IsDesignMode = True Then Return 1.0F
            Dim item = OriginalDiaryID_DiaryLK
            ' A missing lookup becomes 0.0F through the Nothing branch.
            Return If(item Is Nothing, Nothing, item.TravelDistance)
        End Get
    End Property
    ''' <summary>
    ''' Text for the travel distance.
    ''' </summary>
    Public ReadOnly Property OriginalDiaryID_TravelDistance_Formatted As String
        Get
            Dim formattedValue = ""
            ' The hook key is the value property's name. Only a False answer uses the plain
            ' default below.
            If Me.UserGetFormattedValue("OriginalDiaryID_TravelDistance", formattedValue) = False Then

                ' Plain interpolation uses the Single's default text under the current culture,
                ' with no unit or fixed decimals. For example, 2.5 becomes 2.5 under en-US and 2,5
                ' under de-DE.
                formattedValue = $"{OriginalDiaryID_TravelDistance}"
            End If
            Return formattedValue
        End Get
    End Property
    Public ReadOnly Property OriginalDiaryID_TravelDistance_Label() As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc("OriginalDiaryID_TravelDistance", label) = False Then
                ' The TravelDistance language key falls back to Travel Distance.
                label = XperiosLanguage.GetLanguageString("TravelDistance", "Travel Distance")
            End If
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Decides whether the travel distance field is shown.
    ''' </summary>
    Public ReadOnly Property OriginalDiaryID_TravelDistance_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("OriginalDiaryID_TravelDistance")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ListItemMode
                            ' The test is exact equality with zero, so only 0.0F hides in list
                            ' rows. A small value such as 0.1F stays visible.
                            If OriginalDiaryID_TravelDistance = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Travel allowance as an Integer from the lookup. A missing lookup reads as 0.
    ''' </summary>
    <VSEditor("tblDiary", "TravelAllowance")> Public ReadOnly Property OriginalDiaryID_TravelAllowance As Integer
        Get
            ' Design mode returns 1, so the sample shows in list mode.
            If Bootstrapper.IsDesignMode = True Then Return 1I
            Dim item = OriginalDiaryID_DiaryLK
            Return If(item Is Nothing, Nothing, item.TravelAllowance)
        End Get
    End Property
    Public ReadOnly Property OriginalDiaryID_TravelAllowance_Label() As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc("OriginalDiaryID_TravelAllowance", label) = False Then
                ' The TravelAllowance language key falls back to Travel Allowance when the hook
                ' gives no label.
                label = XperiosLanguage.GetLanguageString("TravelAllowance", "Travel Allowance")
            End If
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Decides whether the travel allowance field is shown.
    ''' </summary>
    Public ReadOnly Property OriginalDiaryID_TravelAllowance_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("OriginalDiaryID_TravelAllowance")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ListItemMode
                            ' Only an exact 0 hides in list rows. Negative allowances are non-zero
                            ' and so remain visible.
                            If OriginalDiaryID_TravelAllowance = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Break allowance as an Integer, read with the same missing-lookup-to-zero behaviour as
    ''' TravelAllowance.
    ''' </summary>
    <VSEditor("tblDiary", "BreakAllowance")> Public ReadOnly Property OriginalDiaryID_BreakAllowance As Integer
        Get
            ' Design mode returns 1, a non-zero sample.
            If Bootstrapper.IsDesignMode = True Then Return 1I
            Dim item = OriginalDiaryID_DiaryLK
            Return If(item Is Nothing, Nothing, item.BreakAllowance)
        End Get
    End Property
    Public ReadOnly Property OriginalDiaryID_BreakAllowance_Label() As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc("OriginalDiaryID_BreakAllowance", label) = False Then
                ' The BreakAllowance language key falls back to Break Allowance.
                label = XperiosLanguage.GetLanguageString("BreakAllowance", "Break Allowance")
            End If
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Decides whether the break allowance field is shown.
    ''' </summary>
    Public ReadOnly Property OriginalDiaryID_BreakAllowance_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("OriginalDiaryID_BreakAllowance")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ListItemMode
                            ' A zero break allowance, whether stored or from a missing lookup,
                            ' hides the field in list rows.
                            If OriginalDiaryID_BreakAllowance = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Last notification time as a nullable DateTime from the lookup.
    ''' </summary>
    <VSEditor("tblDiary", "LastNotification")> Public ReadOnly Property OriginalDiaryID_LastNotification() As Nullable(Of DateTime)
        Get
            ' The design-mode sample is parsed from text by CDate, which reads it under the
            ' current culture's date rules.
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
            Dim item = OriginalDiaryID_DiaryLK
            ' The lookup is dereferenced only when present.
            Return If(item Is Nothing, Nothing, item.LastNotification)
        End Get
    End Property
    ''' <summary>
    ''' Short date text for the last notification, blank when there is no value.
    ''' </summary>
    Public ReadOnly Property OriginalDiaryID_LastNotification_Formatted As String
        Get
            Dim formattedValue = ""
            ' The hook key is the value property's name. A True answer skips the date formatting
            ' entirely.
            If Me.UserGetFormattedValue("OriginalDiaryID_LastNotification", formattedValue) = False Then

                ' A result with no value leaves the empty default, so no placeholder date is ever
                ' shown.
                If Me.OriginalDiaryID_LastNotification.HasValue = True Then

                    ' This uses the UI culture, not the formatting culture used by the currency
                    ' fields, so month abbreviations follow the display language. The pattern
                    ' gives a two-digit day, abbreviated month and two-digit year joined by
                    ' hyphens.
                    formattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", OriginalDiaryID_LastNotification)
                End If
            End If
            Return formattedValue
        End Get
    End Property
    Public ReadOnly Property OriginalDiaryID_LastNotification_Label() As String
        Get
            Dim label As String = ""
            ' The LastNotification language key falls back to Last Notification.
            If Me.UserGetLabelDsc("OriginalDiaryID_LastNotification", label) = False Then
                label = XperiosLanguage.GetLanguageString("LastNotification", "Last Notification")
            End If
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Decides whether the last notification field is shown.
    ''' </summary>
    Public ReadOnly Property OriginalDiaryID_LastNotification_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("OriginalDiaryID_LastNotification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ListItemMode
                            ' Only a result with no value hides in list rows. Any actual
                            ' timestamp, however old, stays visible.
                            If OriginalDiaryID_LastNotification Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' School identifier as a nullable GUID, bound to the SchoolID column.
    ''' </summary>
    <VSEditor("tblDiary", "SchoolID")> Public ReadOnly Property OriginalDiaryID_SchoolID() As Nullable(Of Guid)
        Get
            ' Design mode returns a fixed GUID parsed from a constant.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim item = OriginalDiaryID_DiaryLK
            Return If(item Is Nothing, Nothing, item.SchoolID)
        End Get
    End Property
    Public ReadOnly Property OriginalDiaryID_SchoolID_Label() As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc("OriginalDiaryID_SchoolID", label) = False Then
                ' The language key is the bare column name, while the hook key carries the
                ' OriginalDiaryID_ prefix. A translation is keyed by column, but an override is
                ' keyed by this property.
                label = XperiosLanguage.GetLanguageString("SchoolID", "School ID")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property OriginalDiaryID_SchoolID_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("OriginalDiaryID_SchoolID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ListItemMode
                            ' As with the other GUID fields, list rows hide the field only when
                            ' the result has no value.
                            If OriginalDiaryID_SchoolID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Centre identifier as a nullable GUID, bound to the CentreID column.
    ''' </summary>
    <VSEditor("tblDiary", "CentreID")> Public ReadOnly Property OriginalDiaryID_CentreID() As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim item = OriginalDiaryID_DiaryLK
            ' A missing lookup takes the Nothing branch instead of throwing.
            Return If(item Is Nothing, Nothing, item.CentreID)
        End Get
    End Property
    Public ReadOnly Property OriginalDiaryID_CentreID_Label() As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc("OriginalDiaryID_CentreID", label) = False Then
                ' The CentreID language key falls back to Centre ID.
                label = XperiosLanguage.GetLanguageString("CentreID", "Centre ID")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property OriginalDiaryID_CentreID_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("OriginalDiaryID_CentreID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ListItemMode
                            ' List rows hide the field only when no GUID value is present.
                            If OriginalDiaryID_CentreID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Teacher identifier as a nullable GUID, bound to the TeacherID column.
    ''' </summary>
    <VSEditor("tblDiary", "TeacherID")> Public ReadOnly Property OriginalDiaryID_TeacherID() As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim item = OriginalDiaryID_DiaryLK
            ' A missing lookup takes the Nothing branch instead of throwing.
            Return If(item Is Nothing, Nothing, item.TeacherID)
        End Get
    End Property
    Public ReadOnly Property OriginalDiaryID_TeacherID_Label() As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc("OriginalDiaryID_TeacherID", label) = False Then
                ' The TeacherID language key falls back to Teacher ID.
                label = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property OriginalDiaryID_TeacherID_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("OriginalDiaryID_TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ListItemMode
                            ' List rows hide the field only when no GUID value is present. In any
                            ' other view mode it always shows unless the hook hides it.
                            If OriginalDiaryID_TeacherID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Tuition applicant identifier as a nullable GUID, bound to the TuitionApplicant column.
    ''' </summary>
    <VSEditor("tblDiary", "TuitionApplicant")> Public ReadOnly Property OriginalDiaryID_TuitionApplicant() As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim item = OriginalDiaryID_DiaryLK
            Return If(item Is Nothing, Nothing, item.TuitionApplicant)
        End Get
    End Property
    Public ReadOnly Property OriginalDiaryID_TuitionApplicant_Label() As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc("OriginalDiaryID_TuitionApplicant", label) = False Then
                ' The TuitionApplicant language key falls back to Tuition Applicant.
                label = XperiosLanguage.GetLanguageString("TuitionApplicant", "Tuition Applicant")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property OriginalDiaryID_TuitionApplicant_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("OriginalDiaryID_TuitionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ListItemMode
                            ' List rows hide the field only when no GUID value is present.
                            If OriginalDiaryID_TuitionApplicant Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Group member identifier as a nullable GUID, bound to the GroupMemberID column.
    ''' </summary>
    <VSEditor("tblDiary", "GroupMemberID")> Public ReadOnly Property OriginalDiaryID_GroupMemberID() As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim item = OriginalDiaryID_DiaryLK
            Return If(item Is Nothing, Nothing, item.GroupMemberID)
        End Get
    End Property
    Public ReadOnly Property OriginalDiaryID_GroupMemberID_Label() As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc("OriginalDiaryID_GroupMemberID", label) = False Then
                ' The GroupMemberID language key falls back to Group Member ID.
                label = XperiosLanguage.GetLanguageString("GroupMemberID", "Group Member ID")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property OriginalDiaryID_GroupMemberID_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("OriginalDiaryID_GroupMemberID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ListItemMode
                            ' List rows hide the field only when no GUID value is present.
                            If OriginalDiaryID_GroupMemberID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Event delegate identifier as a nullable GUID, bound to the EventDelegate column.
    ''' </summary>
    <VSEditor("tblDiary", "EventDelegate")> Public ReadOnly Property OriginalDiaryID_EventDelegate() As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim item = OriginalDiaryID_DiaryLK
            Return If(item Is Nothing, Nothing, item.EventDelegate)
        End Get
    End Property
    Public ReadOnly Property OriginalDiaryID_EventDelegate_Label() As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc("OriginalDiaryID_EventDelegate", label) = False Then
                ' The EventDelegate language key falls back to Event Delegate.
                label = XperiosLanguage.GetLanguageString("EventDelegate", "Event Delegate")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property OriginalDiaryID_EventDelegate_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("OriginalDiaryID_EventDelegate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ListItemMode
                            ' List rows hide the field only when no GUID value is present.
                            If OriginalDiaryID_EventDelegate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Consultation event session identifier as a nullable GUID, bound to the
    ''' ConsultationEventSession column.
    ''' </summary>
    <VSEditor("tblDiary", "ConsultationEventSession")> Public ReadOnly Property OriginalDiaryID_ConsultationEventSession() As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim item = OriginalDiaryID_DiaryLK
            Return If(item Is Nothing, Nothing, item.ConsultationEventSession)
        End Get
    End Property
    Public ReadOnly Property OriginalDiaryID_ConsultationEventSession_Label() As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc("OriginalDiaryID_ConsultationEventSession", label) = False Then
                ' The ConsultationEventSession language key falls back to Consultation Event
                ' Session.
                label = XperiosLanguage.GetLanguageString("ConsultationEventSession", "Consultation Event Session")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property OriginalDiaryID_ConsultationEventSession_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("OriginalDiaryID_ConsultationEventSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ListItemMode
                            ' List rows hide the field only when no GUID value is present.
                            If OriginalDiaryID_ConsultationEventSession Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Consultation event booking identifier as a nullable GUID, bound to the
    ''' ConsultationEventBooking column.
    ''' </summary>
    <VSEditor("tblDiary", "ConsultationEventBooking")> Public ReadOnly Property OriginalDiaryID_ConsultationEventBooking() As Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim item = OriginalDiaryID_DiaryLK
            Return If(item Is Nothing, Nothing, item.ConsultationEventBooking)
        End Get
    End Property
    Public ReadOnly Property OriginalDiaryID_ConsultationEventBooking_Label() As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc("OriginalDiaryID_ConsultationEventBooking", label) = False Then
                ' The ConsultationEventBooking language key falls back to Consultation Event
                ' Booking.
                label = XperiosLanguage.GetLanguageString("ConsultationEventBooking", "Consultation Event Booking")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property OriginalDiaryID_ConsultationEventBooking_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("OriginalDiaryID_ConsultationEventBooking")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ListItemMode
                            ' List rows hide the field only when no GUID value is present.
                            If OriginalDiaryID_ConsultationEventBooking Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' MadeUp flag as a Boolean, bound to the MadeUp column.
    ''' </summary>
    <VSEditor("tblDiary", "MadeUp")> Public ReadOnly Property OriginalDiaryID_MadeUp() As Boolean
        Get
            ' In design mode Nothing converts to False, so unlike the numeric samples this one
            ' shows the unset state.
            If Bootstrapper.IsDesignMode = True Then Return Nothing
            Dim item = OriginalDiaryID_DiaryLK
            ' A missing lookup also yields False, which cannot be told apart from a stored False.
            Return If(item Is Nothing, Nothing, item.MadeUp)
        End Get
    End Property
    Public ReadOnly Property OriginalDiaryID_MadeUp_Label() As String
        Get
            Dim label As String = ""
            If Me.UserGetLabelDsc("OriginalDiaryID_MadeUp", label) = False Then
                ' The MadeUp language key falls back to Made Up.
                label = XperiosLanguage.GetLanguageString("MadeUp", "Made Up")
            End If
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Decides whether the MadeUp field is shown.
    ''' </summary>
    Public ReadOnly Property OriginalDiaryID_MadeUp_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("OriginalDiaryID_MadeUp")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches show the field, so unlike the other flags a False value is
                    ' never hidden in list rows. Only a Hide answer from the hook, or an
                    ' unrecognised enum value, hides it.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ListItemMode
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
