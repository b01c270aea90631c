' Exposes read-only fields of the event and the exam session tied to an activity plan, each read
' from a lookup object returned by EventID_EventLK or ExamSession_ExamSessionLK, along with
' display helpers for a bound view. Each field comes with a _Label property, which asks
' UserGetLabelDsc for an override before falling back to GalsaniaLanguage, and most have a
' _Visible property, which asks UserCodeCheckVisibility before applying a ViewMode rule. Dates and
' the evidence code also get a _Formatted property, which consults UserGetFormattedValue first.
' Every value getter returns a fixed value in design mode, so the lookups are not called there.
' Nothing is cached: each get calls its lookup again, and several _Visible getters call their
' value property, so what is shown follows whatever the lookups return at that moment.
Imports Tortenix.Xperios.ViewModels
Imports Tortenix.Galsania.ViewModels
Imports Tortenix.Galsania.DataProxy
Imports Tortenix.Galsania.Core
Imports Tortenix.Galsania.Models
Imports System.ComponentModel
Namespace Global.Tortenix.Xperios.ViewModels
#Disable Warning
Partial Public Class ActivityPlanViewModel
    Inherits ListModifyItemBaseViewModel
#Enable Warning

#Region "EventID Fields"
    ''' <summary>
    ''' The EventID.VATCode model property.
    ''' </summary>
    <VSEditor("tblEvent", "VATCode")>
    Public ReadOnly Property EventID_VATCode() As Guid
        Get
            ' In design mode the getter returns before EventID_EventLK is called, so a designer
            ' surface needs no loaded event. Every value property in this file opens with the same
            ' early return.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' When EventID_EventLK returns Nothing, the null-conditional yields Nothing and If
            ' substitutes Guid.Empty. Callers therefore always get a non-nullable Guid, and a
            ' missing event reads the same as a stored empty code.
            Return If(EventID_EventLK()?.VATCode, Guid.Empty)
        End Get
    End Property

    Public ReadOnly Property EventID_VATCode_Label() As String
        Get
            Dim res As String = ""
            ' When UserGetLabelDsc returns False, the label comes from GalsaniaLanguage under the
            ' key "VATCode", with "VATCode" as the default text. Otherwise res, as filled by the
            ' call, is returned. All _Label properties below use this fallback with their own key
            ' and default.
            If Not UserGetLabelDsc("EventID_VATCode", res) Then Return GalsaniaLanguage.GetLanguageString("VATCode", "VATCode")
            Return res
        End Get
    End Property

    Public ReadOnly Property EventID_VATCode_Visible As Boolean
        Get
            ' The user-code hook decides first. Hide and Show are final, only Notspecified falls
            ' through to the default rule, and any other enum value hides the field. Every
            ' _Visible property below uses this same three-way shape.
            Select Case Me.UserCodeCheckVisibility("EventID_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both ViewMode branches return True. With no hook decision, the VAT code is
                    ' shown in View mode and in every other mode, even when the lookup is missing
                    ' and the value is Guid.Empty.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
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
    ''' The EventID.ApplicantsRequireApproval model property.
    ''' </summary>
    <VSEditor("tblEvent", "ApplicantsRequireApproval")>
    Public ReadOnly Property EventID_ApplicantsRequireApproval() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' A missing event lookup reads as False, the same as an event whose flag is off. The
            ' default visibility below shows the flag in every mode regardless.
            Return If(EventID_EventLK()?.ApplicantsRequireApproval, False)
        End Get
    End Property

    Public ReadOnly Property EventID_ApplicantsRequireApproval_Label() As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("EventID_ApplicantsRequireApproval", res) Then Return GalsaniaLanguage.GetLanguageString("ApplicantsRequireApproval", "Applicants Require Approval")
            Return res
        End Get
    End Property

    Public ReadOnly Property EventID_ApplicantsRequireApproval_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventID_ApplicantsRequireApproval")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This is the same unconditional default as the VAT code: with no hook
                    ' decision, the flag is visible in View and every other mode, even when it
                    ' reads False.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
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
    ''' The EventID.EvidenceRequired model property.
    ''' </summary>
    <VSEditor("tblEvent", "EvidenceRequired")>
    Public ReadOnly Property EventID_EvidenceRequired() As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 0
            ' A missing lookup gives 0. The formatted text renders 0 as "Not Required", and the
            ' _Visible rule hides 0 in View mode, so an absent event and an event needing no
            ' evidence look identical on screen.
            Return If(EventID_EventLK()?.EvidenceRequired, 0)
        End Get
    End Property

    Public ReadOnly Property EventID_EvidenceRequired_Formatted() As String
        Get
            Dim res As String = ""
            ' UserGetFormattedValue gets the first say. When it returns True, res holds the
            ' override text and is returned at the end, bypassing the code-to-text mapping
            ' entirely.
            If Not UserGetFormattedValue("EventID_EvidenceRequired", res) Then
                ' Without an override, the stored code maps to fixed text: 0 gives "Not Required",
                ' 1 gives "With Application" and 2 gives "After Application". Any other code gives
                ' an empty string. These texts are returned as written and do not go through
                ' GalsaniaLanguage the way the labels do.
                Select Case EventID_EvidenceRequired
                    Case 0
                        Return "Not Required"
                    Case 1
                        Return "With Application"
                    Case 2
                        Return "After Application"
                    Case Else
                        Return ""
                End Select
            End If
            Return res
        End Get
    End Property

    Public ReadOnly Property EventID_EvidenceRequired_Label() As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("EventID_EvidenceRequired", res) Then Return GalsaniaLanguage.GetLanguageString("EvidenceRequired", "Evidence Required")
            Return res
        End Get
    End Property

    Public ReadOnly Property EventID_EvidenceRequired_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventID_EvidenceRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode the field hides only when the code is 0. For example,
                            ' code 0 hides it, while code 1 or code 2 shows it. In any other mode
                            ' every code is shown, including 0, so the value can be seen and
                            ' chosen.
                            If EventID_EvidenceRequired() = 0 Then Return False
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
    ''' This is the visibility for the "No" choice of the evidence option. Unlike the
    ''' EvidenceRequired field itself, it ignores ViewMode and the stored code, so with no hook
    ''' decision it is shown in every mode.
    ''' </summary>
    Public ReadOnly Property EventID_EvidenceRequired_No_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventID_EvidenceRequired_No")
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
    ''' This uses the same rule as the "No" choice, with its own hook key,
    ''' "EventID_EvidenceRequired_WithApplication". It is shown unless the hook returns Hide or an
    ''' unhandled value.
    ''' </summary>
    Public ReadOnly Property EventID_EvidenceRequired_WithApplication_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventID_EvidenceRequired_WithApplication")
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
    ''' This uses the same rule as the other two evidence choices, keyed
    ''' "EventID_EvidenceRequired_AfterApplication". It does not read EventID_EvidenceRequired, so
    ''' it is shown whatever code is stored.
    ''' </summary>
    Public ReadOnly Property EventID_EvidenceRequired_AfterApplication_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventID_EvidenceRequired_AfterApplication")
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
    ''' The EventID.EvidenceDsc model property.
    ''' </summary>
    <VSEditor("tblEvent", "EvidenceDsc", MaxLength:=10000)>
    Public ReadOnly Property EventID_EvidenceDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(EvidenceDsc Value)"
            ' String fields have no If fallback, so a missing event lookup returns Nothing rather
            ' than an empty string. Callers and the _Visible check must cope with Nothing.
            Return EventID_EventLK()?.EvidenceDsc
        End Get
    End Property

    Public ReadOnly Property EventID_EvidenceDsc_Label() As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("EventID_EvidenceDsc", res) Then Return GalsaniaLanguage.GetLanguageString("EvidenceDsc", "Evidence")
            Return res
        End Get
    End Property

    Public ReadOnly Property EventID_EvidenceDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventID_EvidenceDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' The VB string = operator treats Nothing as equal to "". In View mode
                            ' this therefore hides the field both when the description is empty
                            ' and when the event lookup is missing.
                            If EventID_EvidenceDsc = "" Then Return False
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
    ''' The EventID.PrimaryTeacherID model property.
    ''' </summary>
    <VSEditor("tblEvent", "PrimaryTeacherID")>
    Public ReadOnly Property EventID_PrimaryTeacherID() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The nullable Guid passes through unchanged, so a missing lookup and a stored null
            ' both give Nothing. No Guid.Empty substitution happens here, unlike the non-nullable
            ' VAT code.
            Return EventID_EventLK()?.PrimaryTeacherID
        End Get
    End Property

    Public ReadOnly Property EventID_PrimaryTeacherID_Label() As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("EventID_PrimaryTeacherID", res) Then Return GalsaniaLanguage.GetLanguageString("PrimaryTeacherID", "Primary Teacher ID")
            Return res
        End Get
    End Property

    Public ReadOnly Property EventID_PrimaryTeacherID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventID_PrimaryTeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode the field hides only when there is no teacher ID; any
                            ' non-null Guid counts as present. Other modes show it even when it is
                            ' Nothing.
                            If EventID_PrimaryTeacherID() Is Nothing Then Return False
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
    ''' The EventID.OpenDate model property.
    ''' </summary>
    <VSEditor("tblEvent", "OpenDate")>
    Public ReadOnly Property EventID_OpenDate() As Date
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' A missing lookup becomes Date.MinValue, which the _Visible check below treats as no
            ' date. The formatted text still renders that value, because only visibility tests for
            ' it.
            Return If(EventID_EventLK()?.OpenDate, Date.MinValue)
        End Get
    End Property

    Public ReadOnly Property EventID_OpenDate_Formatted() As String
        Get
            Dim res As String = ""
            ' With no override, the date is formatted with the pattern dd-MMM-yy under the current
            ' thread's UI culture. The result is a two-digit day, that culture's abbreviated month
            ' name and a two-digit year, joined by hyphens. Changing the UI language changes the
            ' month text, not the order of the parts.
            If Not UserGetFormattedValue("EventID_OpenDate", res) Then Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventID_OpenDate)
            Return res
        End Get
    End Property

    Public ReadOnly Property EventID_OpenDate_Label() As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("EventID_OpenDate", res) Then Return GalsaniaLanguage.GetLanguageString("OpenDate", "Open Date")
            Return res
        End Get
    End Property

    Public ReadOnly Property EventID_OpenDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventID_OpenDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Comparing a Date to Nothing compares it against its default,
                            ' Date.MinValue. In View mode the field therefore hides both when the
                            ' lookup is missing and when the stored date equals the minimum value.
                            If EventID_OpenDate = Nothing Then Return False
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
    ''' The EventID.CloseDate model property.
    ''' </summary>
    <VSEditor("tblEvent", "CloseDate")>
    Public ReadOnly Property EventID_CloseDate() As Date
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' This uses the same fallback as OpenDate. A missing event gives Date.MinValue, which
            ' formats as text but is hidden in View mode by the check below.
            Return If(EventID_EventLK()?.CloseDate, Date.MinValue)
        End Get
    End Property

    Public ReadOnly Property EventID_CloseDate_Formatted() As String
        Get
            Dim res As String = ""
            ' This uses the same dd-MMM-yy pattern and UI culture as OpenDate, so the two dates
            ' always render in the same style unless a hook overrides one of them.
            If Not UserGetFormattedValue("EventID_CloseDate", res) Then Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventID_CloseDate)
            Return res
        End Get
    End Property

    Public ReadOnly Property EventID_CloseDate_Label() As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("EventID_CloseDate", res) Then Return GalsaniaLanguage.GetLanguageString("CloseDate", "Close Date")
            Return res
        End Get
    End Property

    Public ReadOnly Property EventID_CloseDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventID_CloseDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' As with OpenDate, Nothing here means Date.MinValue, so a missing
                            ' close date hides the field only in View mode. Other modes keep it
                            ' visible for entry.
                            If EventID_CloseDate = Nothing Then Return False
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
    ''' The EventID.OfferInstallments model property.
    ''' </summary>
    <VSEditor("tblEvent", "OfferInstallments")>
    Public ReadOnly Property EventID_OfferInstallments() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' A missing lookup reads as False. Visibility below never checks the value, so the
            ' flag shows in every mode unless the hook hides it.
            Return If(EventID_EventLK()?.OfferInstallments, False)
        End Get
    End Property

    Public ReadOnly Property EventID_OfferInstallments_Label() As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("EventID_OfferInstallments", res) Then Return GalsaniaLanguage.GetLanguageString("OfferInstallments", "Offer Installments")
            Return res
        End Get
    End Property

    Public ReadOnly Property EventID_OfferInstallments_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventID_OfferInstallments")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so with no hook decision the installments flag is
                    ' visible whether or not it is set.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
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
    ''' The EventID.PaymentDueBy model property.
    ''' </summary>
    <VSEditor("tblEvent", "PaymentDueBy")>
    Public ReadOnly Property EventID_PaymentDueBy() As Date
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' This has the same Date.MinValue fallback and dd-MMM-yy formatting as the other
            ' dates. A missing payment date is hidden in View mode by the check below.
            Return If(EventID_EventLK()?.PaymentDueBy, Date.MinValue)
        End Get
    End Property

    Public ReadOnly Property EventID_PaymentDueBy_Formatted() As String
        Get
            Dim res As String = ""
            ' The UI culture controls the month abbreviation here, exactly as for OpenDate and
            ' CloseDate.
            If Not UserGetFormattedValue("EventID_PaymentDueBy", res) Then Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventID_PaymentDueBy)
            Return res
        End Get
    End Property

    Public ReadOnly Property EventID_PaymentDueBy_Label() As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("EventID_PaymentDueBy", res) Then Return GalsaniaLanguage.GetLanguageString("PaymentDueBy", "Payment Due By")
            Return res
        End Get
    End Property

    Public ReadOnly Property EventID_PaymentDueBy_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventID_PaymentDueBy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' As with the other dates, equality with Nothing means equality with
                            ' Date.MinValue, the value a missing lookup produces.
                            If EventID_PaymentDueBy = Nothing Then Return False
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
    ''' The EventID.RequestExperience model property.
    ''' </summary>
    <VSEditor("tblEvent", "RequestExperience")>
    Public ReadOnly Property EventID_RequestExperience() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' A missing lookup reads as False. The _Visible rule below shows the flag in every
            ' mode whatever it holds.
            Return If(EventID_EventLK()?.RequestExperience, False)
        End Get
    End Property

    Public ReadOnly Property EventID_RequestExperience_Label() As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("EventID_RequestExperience", res) Then Return GalsaniaLanguage.GetLanguageString("RequestExperience", "Request Experience")
            Return res
        End Get
    End Property

    Public ReadOnly Property EventID_RequestExperience_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventID_RequestExperience")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so only the hook can hide this flag.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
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
    ''' The EventID.RequestReason model property.
    ''' </summary>
    <VSEditor("tblEvent", "RequestReason")>
    Public ReadOnly Property EventID_RequestReason() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' A missing lookup reads as False, the same as the flag being off.
            Return If(EventID_EventLK()?.RequestReason, False)
        End Get
    End Property

    Public ReadOnly Property EventID_RequestReason_Label() As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("EventID_RequestReason", res) Then Return GalsaniaLanguage.GetLanguageString("RequestReason", "Request Reason")
            Return res
        End Get
    End Property

    Public ReadOnly Property EventID_RequestReason_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventID_RequestReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This is the same unconditional default as RequestExperience: shown in every
                    ' mode unless the hook returns Hide or an unhandled value.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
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
    ''' The EventID.ImageExists model property.
    ''' </summary>
    <VSEditor("tblEvent", "ImageExists")>
    Public ReadOnly Property EventID_ImageExists() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' A missing lookup reads as False, so the view cannot tell a missing event from an
            ' event without an image.
            Return If(EventID_EventLK()?.ImageExists, False)
        End Get
    End Property

    Public ReadOnly Property EventID_ImageExists_Label() As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("EventID_ImageExists", res) Then Return GalsaniaLanguage.GetLanguageString("ImageExists", "Image Exists")
            Return res
        End Get
    End Property

    Public ReadOnly Property EventID_ImageExists_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventID_ImageExists")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so the flag is shown in View mode even when it is
                    ' False.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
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
    ''' The EventID.ReportDiscipline model property.
    ''' </summary>
    <VSEditor("tblEvent", "ReportDiscipline")>
    Public ReadOnly Property EventID_ReportDiscipline() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' This returns the nullable Guid as is, so a missing lookup and a stored null both
            ' yield Nothing.
            Return EventID_EventLK()?.ReportDiscipline
        End Get
    End Property

    Public ReadOnly Property EventID_ReportDiscipline_Label() As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("EventID_ReportDiscipline", res) Then Return GalsaniaLanguage.GetLanguageString("ReportDiscipline", "Report Discipline")
            Return res
        End Get
    End Property

    Public ReadOnly Property EventID_ReportDiscipline_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventID_ReportDiscipline")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode the field hides when the value is Nothing, which covers
                            ' both a missing lookup and an unset discipline. Other modes show it.
                            If EventID_ReportDiscipline() Is Nothing Then Return False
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
    ''' The EventID.ExperienceQuestion model property.
    ''' </summary>
    <VSEditor("tblEvent", "ExperienceQuestion", MaxLength:=256)>
    Public ReadOnly Property EventID_ExperienceQuestion() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ExperienceQuestion Value)"
            ' This returns Nothing when the lookup is missing. The design-mode text is non-empty,
            ' so the field stays visible in View mode on a designer surface.
            Return EventID_EventLK()?.ExperienceQuestion
        End Get
    End Property

    Public ReadOnly Property EventID_ExperienceQuestion_Label() As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("EventID_ExperienceQuestion", res) Then Return GalsaniaLanguage.GetLanguageString("ExperienceQuestion", "Experience Question")
            Return res
        End Get
    End Property

    Public ReadOnly Property EventID_ExperienceQuestion_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventID_ExperienceQuestion")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Through the VB string = rule, an empty question and a Nothing
                            ' question both hide the field in View mode.
                            If EventID_ExperienceQuestion = "" Then Return False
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
    ''' The EventID.ReasonQuestion model property.
    ''' </summary>
    <VSEditor("tblEvent", "ReasonQuestion", MaxLength:=256)>
    Public ReadOnly Property EventID_ReasonQuestion() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ReasonQuestion Value)"
            ' Like ExperienceQuestion, this has no fallback, so a missing lookup yields Nothing.
            Return EventID_EventLK()?.ReasonQuestion
        End Get
    End Property

    Public ReadOnly Property EventID_ReasonQuestion_Label() As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("EventID_ReasonQuestion", res) Then Return GalsaniaLanguage.GetLanguageString("ReasonQuestion", "Reason Question")
            Return res
        End Get
    End Property

    Public ReadOnly Property EventID_ReasonQuestion_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventID_ReasonQuestion")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode the field hides when the question is empty or Nothing.
                            ' Every other mode shows it so it can be filled in.
                            If EventID_ReasonQuestion = "" Then Return False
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
    ''' The EventID.Tags model property.
    ''' </summary>
    <VSEditor("tblEvent", "Tags", MaxLength:=4000)>
    Public ReadOnly Property EventID_Tags() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Tags Value)"
            ' This returns Nothing when the event lookup is missing. The text is passed through as
            ' stored, with no splitting or trimming here.
            Return EventID_EventLK()?.Tags
        End Get
    End Property

    Public ReadOnly Property EventID_Tags_Label() As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("EventID_Tags", res) Then Return GalsaniaLanguage.GetLanguageString("Tags", "Tags")
            Return res
        End Get
    End Property

    Public ReadOnly Property EventID_Tags_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventID_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode the tags field hides when the text is empty or Nothing.
                            ' Text made only of spaces is not equal to "" and still shows.
                            If EventID_Tags = "" Then Return False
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
    ''' Neither Archive property reads EventID_EventLK. The label uses the common
    ''' override-then-language fallback with the key "Archive".
    ''' </summary>
    Public ReadOnly Property EventID_Archive_Label() As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("EventID_Archive", res) Then Return GalsaniaLanguage.GetLanguageString("Archive", "Archive")
            Return res
        End Get
    End Property

    Public ReadOnly Property EventID_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventID_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        ' Both branches return True, so the Archive entry depends on the hook
                        ' alone and is shown in every mode by default.
                        Case TortenixCoreEnums.ViewModeEnum.View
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

#Region "ExamSession Fields"
    ''' <summary>
    ''' The ExamSession.ExamSessionDsc model property.
    ''' </summary>
    <VSEditor("tblExamSession", "ExamSessionDsc", MaxLength:=100)>
    Public ReadOnly Property ExamSession_ExamSessionDsc() As String
        Get
            ' Exam session fields read from ExamSession_ExamSessionLK, not the event lookup, so
            ' they can be present or missing independently of the EventID fields.
            If Bootstrapper.IsDesignMode Then Return "(ExamSessionDsc Value)"
            ' This has no fallback, so a missing exam session lookup returns Nothing.
            Return ExamSession_ExamSessionLK()?.ExamSessionDsc
        End Get
    End Property

    Public ReadOnly Property ExamSession_ExamSessionDsc_Label() As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("ExamSession_ExamSessionDsc", res) Then Return GalsaniaLanguage.GetLanguageString("ExamSessionDsc", "Exam Session")
            Return res
        End Get
    End Property

    Public ReadOnly Property ExamSession_ExamSessionDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSession_ExamSessionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode the field hides when the description is empty or
                            ' Nothing, which includes a missing exam session lookup.
                            If ExamSession_ExamSessionDsc = "" Then Return False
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
    ''' The ExamSession.ExamSessionCode model property.
    ''' </summary>
    <VSEditor("tblExamSession", "ExamSessionCode", MaxLength:=30)>
    Public ReadOnly Property ExamSession_ExamSessionCode() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ExamSessionCode Value)"
            ' Like the description, the code is returned as Nothing when the exam session lookup
            ' is missing.
            Return ExamSession_ExamSessionLK()?.ExamSessionCode
        End Get
    End Property

    Public ReadOnly Property ExamSession_ExamSessionCode_Label() As String
        Get
            Dim res As String = ""
            If Not UserGetLabelDsc("ExamSession_ExamSessionCode", res) Then Return GalsaniaLanguage.GetLanguageString("ExamSessionCode", "Exam Session Code")
            Return res
        End Get
    End Property

    Public ReadOnly Property ExamSession_ExamSessionCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ExamSession_ExamSessionCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode the field hides when the code is empty or Nothing.
                            ' Other modes show it regardless.
                            If ExamSession_ExamSessionCode = "" Then Return False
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
    ''' The ExamSession.ServiceType model property.
    ''' </summary>
    <VSEditor("tblExamSession", "ServiceType")>
    Public ReadOnly Property ExamSession_ServiceType() As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' This uses the same pattern as the VAT code: a missing exam session lookup gives
            ' Guid.Empty instead of Nothing, so the property type stays non-nullable.
            Return If(ExamSession_ExamSessionLK()?.ServiceType, Guid.Empty)
        End Get
    End Property

    Public ReadOnly Property ExamSession_ServiceType_Label() As String
        Get
            Dim res As String = ""
            ' The label key is "ServiceType", with "Service Type" as the default text when
            ' UserGetLabelDsc supplies no override.
            If Not UserGetLabelDsc("ExamSession_ServiceType", res) Then Return GalsaniaLanguage.GetLanguageString("ServiceType", "Service Type")
            Return res
        End Get
    End Property

#End Region

End Class
End Namespace
