' Exposes the audition applicant's application date, reference, fee, discount and bursary fields
' as read-only, bindable properties of StudyMemberViewModel, each tagged by VSEditor with a table
' and column name. Every value getter reads through AuditionApplicant_AuditionApplicantLK with
' null propagation and falls back to a default when that lookup is Nothing. Under designer mode,
' each getter instead returns a fixed sample. The _Formatted, _Label and _Visible getters first
' pass a string key to a user hook, and use their built-in result only when the hook declines.
' Visibility getters call the value getter again, so the fallback defaults double as the "empty"
' markers that AutoHide checks.
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Models.Xperios
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.ViewModels.PupilActivityViewModel
Imports Zendevio.ViewModels.ModelHookViewModel

Partial Public Class StudyMemberViewModel
    Implements ITaskPanelViewModel

#Region " AuditionApplicant_InvoiceTransID "
#End Region

#Region " AuditionApplicant_Status "

#End Region

#Region " AuditionApplicant_ApplicationDateTime "
    ''' <summary> 
    ''' Gets Application Date Time
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "ApplicationDateTime")>
    Public ReadOnly Property AuditionApplicant_ApplicationDateTime As Date
        Get
            ' In designer mode there is no applicant to read, so a fixed sample is returned; the
            ' string is converted implicitly to Date.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"

            ' A missing applicant lookup yields Date.MinValue rather than an error, and the
            ' _Visible getter below treats Date.MinValue as "no date".
            Return If(AuditionApplicant_AuditionApplicantLK?.ApplicationDateTime, Date.MinValue)
        End Get
    End Property
    ''' <summary> Return Formatted ApplicationDateTime </summary>
    Public ReadOnly Property AuditionApplicant_ApplicationDateTime_Formatted As String
        Get
            Dim sVar As String = ""
            ' The formatting hook gets first say: when it returns True, whatever it put in sVar is
            ' shown and the default format below is skipped.
            If UserGetFormattedValue("AuditionApplicant_ApplicationDateTime", sVar) Then Return sVar

            ' Uses the UI culture explicitly, so month abbreviations follow the user's display
            ' language: a two-digit day, abbreviated month name and two-digit year. A missing
            ' lookup therefore renders the year-one date rather than a blank.
            Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AuditionApplicant_ApplicationDateTime)
        End Get
    End Property
    ''' <summary> Label used for AuditionApplicant_ApplicationDateTime. </summary>
    Public ReadOnly Property AuditionApplicant_ApplicationDateTime_Label As String
        Get
            Dim sDsc As String = ""
            ' A label override from the hook wins; otherwise the language lookup is asked for the
            ' "ApplicationDateTime" key, with the English text as the fallback argument.
            If Not UserGetLabelDsc("AuditionApplicant_ApplicationDateTime", sDsc) Then sDsc = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
            Return sDsc
        End Get
    End Property
    ''' <summary> Returns if AuditionApplicant_ApplicationDateTime is visible or not. </summary>
    Public ReadOnly Property AuditionApplicant_ApplicationDateTime_Visible As Boolean
        Get
            ' The visibility hook decides. Invisible and any unlisted result hide the field, and
            ' Showing forces it visible. AutoHide hides it only in View mode when the value is
            ' empty, and otherwise drops out of the Select to the final Return True.
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_ApplicationDateTime")
                Case CheckVisibilityEnum.Invisible : Return False
                Case CheckVisibilityEnum.Showing : Return True
                Case CheckVisibilityEnum.AutoHide
                    ' In any mode other than View, AutoHide keeps the field visible even when it
                    ' is empty.
                    If ViewMode = ViewModeEnum.View Then
                        If AuditionApplicant_ApplicationDateTime = Date.MinValue Then Return False
                    End If
                ' Hidden by default, so a new CheckVisibilityEnum member added later will not make
                ' fields appear unexpectedly.
                Case Else : Return False
            End Select
            ' Reached only from the AutoHide branch when the field was not suppressed.
            Return True
        End Get
    End Property
#End Region

#Region " AuditionApplicant_ApplicationRef "
    ''' <summary> 
    ''' Gets Application Ref   
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "ApplicationRef", MaxLength:=20)>
    Public ReadOnly Property AuditionApplicant_ApplicationRef As String
        Get
            ' Designer sample text, so layouts show a non-blank reference.
            If Bootstrapper.IsDesignMode Then Return "(ApplicationRef Value)"

            ' Returns Nothing when the applicant lookup is missing; unlike the numeric fields
            ' there is no fallback value.
            Return AuditionApplicant_AuditionApplicantLK?.ApplicationRef
        End Get
    End Property
    ''' <summary> Label used for AuditionApplicant_ApplicationRef. </summary>
    Public ReadOnly Property AuditionApplicant_ApplicationRef_Label As String
        Get
            Dim sDsc As String = ""
            ' Same override-then-language-lookup pattern as the other labels, keyed on
            ' "ApplicationRef".
            If Not UserGetLabelDsc("AuditionApplicant_ApplicationRef", sDsc) Then sDsc = XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
            Return sDsc
        End Get
    End Property
    ''' <summary> Returns if AuditionApplicant_ApplicationRef is visible or not. </summary>
    Public ReadOnly Property AuditionApplicant_ApplicationRef_Visible As Boolean
        Get
            ' Same visibility rules as the application date, with "empty" meaning a blank
            ' reference.
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_ApplicationRef")
                Case CheckVisibilityEnum.Invisible : Return False
                Case CheckVisibilityEnum.Showing : Return True
                Case CheckVisibilityEnum.AutoHide
                    If ViewMode = ViewModeEnum.View Then
                        ' VB's string = treats Nothing and "" as equal, so both a missing lookup
                        ' and a blank reference hide the field under AutoHide in View mode.
                        If AuditionApplicant_ApplicationRef = "" Then Return False
                    End If
                Case Else : Return False
            End Select
            Return True
        End Get
    End Property
#End Region

#Region " AuditionApplicant_Fee "
    ''' <summary> 
    ''' Gets Fee
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "Fee")>
    Public ReadOnly Property AuditionApplicant_Fee As Decimal
        Get
            ' Designer sample amount of 1, so currency formatting is visible at design time.
            If Bootstrapper.IsDesignMode Then Return 1

            ' A missing lookup becomes 0D, so a missing record and a genuine zero fee look the
            ' same to callers and to the visibility check.
            Return If(AuditionApplicant_AuditionApplicantLK?.Fee, 0D)
        End Get
    End Property
    ''' <summary> Return Formatted Fee </summary>
    Public ReadOnly Property AuditionApplicant_Fee_Formatted As String
        Get
            Dim sVar As String = ""
            ' As with the date, a True result from the hook replaces the currency formatting
            ' entirely.
            If UserGetFormattedValue("AuditionApplicant_Fee", sVar) Then Return sVar

            ' The "c" format uses the current culture's currency symbol and decimals, with no
            ' provider passed. For example, 1234.5 under an en-US culture gives "$1,234.50".
            Return String.Format("{0:c}", AuditionApplicant_Fee)
        End Get
    End Property
    ''' <summary> Label used for AuditionApplicant_Fee. </summary>
    Public ReadOnly Property AuditionApplicant_Fee_Label As String
        Get
            Dim sDsc As String = ""
            ' Label lookup keyed on "Fee", and the default text is identical to the key.
            If Not UserGetLabelDsc("AuditionApplicant_Fee", sDsc) Then sDsc = XperiosLanguage.GetLanguageString("Fee", "Fee")
            Return sDsc
        End Get
    End Property
    ''' <summary> Returns if AuditionApplicant_Fee is visible or not. </summary>
    Public ReadOnly Property AuditionApplicant_Fee_Visible As Boolean
        Get
            ' Follows the shared visibility rules, with "empty" meaning a fee of zero.
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_Fee")
                Case CheckVisibilityEnum.Invisible : Return False
                Case CheckVisibilityEnum.Showing : Return True
                Case CheckVisibilityEnum.AutoHide
                    If ViewMode = ViewModeEnum.View Then
                        ' Because a missing lookup also returns 0, AutoHide cannot tell "no
                        ' applicant" from "free application".
                        If AuditionApplicant_Fee = 0 Then Return False
                    End If
                Case Else : Return False
            End Select
            Return True
        End Get
    End Property
#End Region

#Region " AuditionApplicant_DiscountCodeID "
    ''' <summary> 
    ''' Gets Discount Code ID
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "DiscountCodeID")>
    Public ReadOnly Property AuditionApplicant_DiscountCodeID As Guid?
        Get
            ' Designer sample: a parsed constant, so the property HasValue at design time.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' Null propagation on a Guid? member gives Nothing when the lookup is missing, with no
            ' default substituted.
            Return AuditionApplicant_AuditionApplicantLK?.DiscountCodeID
        End Get
    End Property
    ''' <summary> Label used for AuditionApplicant_DiscountCodeID. </summary>
    Public ReadOnly Property AuditionApplicant_DiscountCodeID_Label As String
        Get
            Dim sDsc As String = ""
            ' Label override first, then the "DiscountCodeID" language key with its English
            ' default.
            If Not UserGetLabelDsc("AuditionApplicant_DiscountCodeID", sDsc) Then sDsc = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            Return sDsc
        End Get
    End Property
    ''' <summary> Returns if AuditionApplicant_DiscountCodeID is visible or not. </summary>
    Public ReadOnly Property AuditionApplicant_DiscountCodeID_Visible As Boolean
        Get
            ' Follows the shared visibility rules, with "empty" meaning no discount code.
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_DiscountCodeID")
                Case CheckVisibilityEnum.Invisible : Return False
                Case CheckVisibilityEnum.Showing : Return True
                Case CheckVisibilityEnum.AutoHide
                    If ViewMode = ViewModeEnum.View Then
                        ' Empty here means Nothing, whether the lookup is missing or the stored ID
                        ' is absent; any Guid value counts as present.
                        If Not AuditionApplicant_DiscountCodeID.HasValue Then Return False
                    End If
                Case Else : Return False
            End Select
            Return True
        End Get
    End Property
#End Region

#Region " AuditionApplicant_DiscountCodeAmt "
    ''' <summary> 
    ''' Gets Discount Code Amt
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "DiscountCodeAmt")>
    Public ReadOnly Property AuditionApplicant_DiscountCodeAmt As Decimal
        Get
            ' Designer sample amount of 1.
            If Bootstrapper.IsDesignMode Then Return 1

            ' A missing lookup gives 0D, which AutoHide below treats as empty.
            Return If(AuditionApplicant_AuditionApplicantLK?.DiscountCodeAmt, 0D)
        End Get
    End Property
    ''' <summary> Return Formatted DiscountCodeAmt </summary>
    Public ReadOnly Property AuditionApplicant_DiscountCodeAmt_Formatted As String
        Get
            Dim sVar As String = ""
            ' Hook-supplied text, when present, replaces the currency format.
            If UserGetFormattedValue("AuditionApplicant_DiscountCodeAmt", sVar) Then Return sVar

            ' Current-culture currency format, as for Fee: 10 under en-US gives "$10.00".
            Return String.Format("{0:c}", AuditionApplicant_DiscountCodeAmt)
        End Get
    End Property
    ''' <summary> Label used for AuditionApplicant_DiscountCodeAmt. </summary>
    Public ReadOnly Property AuditionApplicant_DiscountCodeAmt_Label As String
        Get
            Dim sDsc As String = ""
            ' Label override first, then the "DiscountCodeAmt" key with its English default.
            If Not UserGetLabelDsc("AuditionApplicant_DiscountCodeAmt", sDsc) Then sDsc = XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
            Return sDsc
        End Get
    End Property
    ''' <summary> Returns if AuditionApplicant_DiscountCodeAmt is visible or not. </summary>
    Public ReadOnly Property AuditionApplicant_DiscountCodeAmt_Visible As Boolean
        Get
            ' Follows the shared visibility rules, with "empty" meaning a zero discount.
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_DiscountCodeAmt")
                Case CheckVisibilityEnum.Invisible : Return False
                Case CheckVisibilityEnum.Showing : Return True
                Case CheckVisibilityEnum.AutoHide
                    If ViewMode = ViewModeEnum.View Then
                        ' A zero discount and a missing lookup are both hidden in View mode under
                        ' AutoHide.
                        If AuditionApplicant_DiscountCodeAmt = 0 Then Return False
                    End If
                Case Else : Return False
            End Select
            Return True
        End Get
    End Property
#End Region

#Region " AuditionApplicant_Bursary1 "
    ''' <summary> 
    ''' Gets Bursary 1
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "Bursary1")>
    Public ReadOnly Property AuditionApplicant_Bursary1 As Guid?
        Get
            ' Designer sample Guid, so the field counts as present at design time.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' Nothing when the lookup is missing, which the visibility check reads as empty.
            Return AuditionApplicant_AuditionApplicantLK?.Bursary1
        End Get
    End Property
    ''' <summary> Label used for AuditionApplicant_Bursary1. </summary>
    Public ReadOnly Property AuditionApplicant_Bursary1_Label As String
        Get
            Dim sDsc As String = ""
            ' Label override first, then the "Bursary1" key with its English default.
            If Not UserGetLabelDsc("AuditionApplicant_Bursary1", sDsc) Then sDsc = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            Return sDsc
        End Get
    End Property
    ''' <summary> Returns if AuditionApplicant_Bursary1 is visible or not. </summary>
    Public ReadOnly Property AuditionApplicant_Bursary1_Visible As Boolean
        Get
            ' Follows the shared visibility rules, with "empty" meaning no first bursary.
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_Bursary1")
                Case CheckVisibilityEnum.Invisible : Return False
                Case CheckVisibilityEnum.Showing : Return True
                Case CheckVisibilityEnum.AutoHide
                    If ViewMode = ViewModeEnum.View Then
                        ' Hidden under AutoHide in View mode only when no first bursary ID is
                        ' stored or no lookup exists.
                        If Not AuditionApplicant_Bursary1.HasValue Then Return False
                    End If
                Case Else : Return False
            End Select
            Return True
        End Get
    End Property
#End Region

#Region " AuditionApplicant_Bursary2 "
    ''' <summary> 
    ''' Gets Bursary 2
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "Bursary2")>
    Public ReadOnly Property AuditionApplicant_Bursary2 As Guid?
        Get
            ' Designer sample Guid, matching the first bursary.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' Nothing when the lookup is missing.
            Return AuditionApplicant_AuditionApplicantLK?.Bursary2
        End Get
    End Property
    ''' <summary> Label used for AuditionApplicant_Bursary2. </summary>
    Public ReadOnly Property AuditionApplicant_Bursary2_Label As String
        Get
            Dim sDsc As String = ""
            ' Label override first, then the "Bursary2" key with its English default.
            If Not UserGetLabelDsc("AuditionApplicant_Bursary2", sDsc) Then sDsc = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            Return sDsc
        End Get
    End Property
    ''' <summary> Returns if AuditionApplicant_Bursary2 is visible or not. </summary>
    Public ReadOnly Property AuditionApplicant_Bursary2_Visible As Boolean
        Get
            ' Follows the shared visibility rules, with "empty" meaning no second bursary.
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_Bursary2")
                Case CheckVisibilityEnum.Invisible : Return False
                Case CheckVisibilityEnum.Showing : Return True
                Case CheckVisibilityEnum.AutoHide
                    If ViewMode = ViewModeEnum.View Then
                        ' Checked independently of the first bursary, so either can show without
                        ' the other.
                        If Not AuditionApplicant_Bursary2.HasValue Then Return False
                    End If
                Case Else : Return False
            End Select
            Return True
        End Get
    End Property
#End Region

#Region " AuditionApplicant_Bursary1Amt "
    ''' <summary> 
    ''' Gets Bursary 1Amt
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "Bursary1Amt")>
    Public ReadOnly Property AuditionApplicant_Bursary1Amt As Decimal
        Get
            ' Designer sample amount of 1.
            If Bootstrapper.IsDesignMode Then Return 1

            ' A missing lookup gives 0D, which is indistinguishable from a stored zero amount.
            Return If(AuditionApplicant_AuditionApplicantLK?.Bursary1Amt, 0D)
        End Get
    End Property
    ''' <summary> Return Formatted Bursary1Amt </summary>
    Public ReadOnly Property AuditionApplicant_Bursary1Amt_Formatted As String
        Get
            Dim sVar As String = ""
            ' Hook text, when supplied, replaces the currency formatting.
            If UserGetFormattedValue("AuditionApplicant_Bursary1Amt", sVar) Then Return sVar

            ' Current-culture currency format, as for Fee.
            Return String.Format("{0:c}", AuditionApplicant_Bursary1Amt)
        End Get
    End Property
    ''' <summary> Label used for AuditionApplicant_Bursary1Amt. </summary>
    Public ReadOnly Property AuditionApplicant_Bursary1Amt_Label As String
        Get
            Dim sDsc As String = ""
            ' Label override first, then the "Bursary1Amt" key with its English default.
            If Not UserGetLabelDsc("AuditionApplicant_Bursary1Amt", sDsc) Then sDsc = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1Amt")
            Return sDsc
        End Get
    End Property
    ''' <summary> Returns if AuditionApplicant_Bursary1Amt is visible or not. </summary>
    Public ReadOnly Property AuditionApplicant_Bursary1Amt_Visible As Boolean
        Get
            ' Follows the shared visibility rules, with "empty" meaning a zero first bursary
            ' amount.
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_Bursary1Amt")
                Case CheckVisibilityEnum.Invisible : Return False
                Case CheckVisibilityEnum.Showing : Return True
                Case CheckVisibilityEnum.AutoHide
                    If ViewMode = ViewModeEnum.View Then
                        ' Depends only on the amount, not on whether a first bursary ID is set, so
                        ' an amount can show while its ID is hidden.
                        If AuditionApplicant_Bursary1Amt = 0 Then Return False
                    End If
                Case Else : Return False
            End Select
            Return True
        End Get
    End Property
#End Region

#Region " AuditionApplicant_Bursary2Amt "
    ''' <summary> 
    ''' Gets Bursary 2Amt
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "Bursary2Amt")>
    Public ReadOnly Property AuditionApplicant_Bursary2Amt As Decimal
        Get
            ' Designer sample amount of 1.
            If Bootstrapper.IsDesignMode Then Return 1

            ' A missing lookup gives 0D.
            Return If(AuditionApplicant_AuditionApplicantLK?.Bursary2Amt, 0D)
        End Get
    End Property
    ''' <summary> Return Formatted Bursary2Amt </summary>
    Public ReadOnly Property AuditionApplicant_Bursary2Amt_Formatted As String
        Get
            Dim sVar As String = ""
            ' Hook text, when supplied, replaces the currency formatting.
            If UserGetFormattedValue("AuditionApplicant_Bursary2Amt", sVar) Then Return sVar

            ' Current-culture currency format, as for Fee.
            Return String.Format("{0:c}", AuditionApplicant_Bursary2Amt)
        End Get
    End Property
    ''' <summary> Label used for AuditionApplicant_Bursary2Amt. </summary>
    Public ReadOnly Property AuditionApplicant_Bursary2Amt_Label As String
        Get
            Dim sDsc As String = ""
            ' Label override first, then the "Bursary2Amt" key with its English default.
            If Not UserGetLabelDsc("AuditionApplicant_Bursary2Amt", sDsc) Then sDsc = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2Amt")
            Return sDsc
        End Get
    End Property
    ''' <summary> Returns if AuditionApplicant_Bursary2Amt is visible or not. </summary>
    Public ReadOnly Property AuditionApplicant_Bursary2Amt_Visible As Boolean
        Get
            ' Follows the shared visibility rules, with "empty" meaning a zero second bursary
            ' amount.
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_Bursary2Amt")
                Case CheckVisibilityEnum.Invisible : Return False
                Case CheckVisibilityEnum.Showing : Return True
                Case CheckVisibilityEnum.AutoHide
                    If ViewMode = ViewModeEnum.View Then
                        ' As with the first bursary amount, this is evaluated separately from the
                        ' matching ID.
                        If AuditionApplicant_Bursary2Amt = 0 Then Return False
                    End If
                Case Else : Return False
            End Select
            Return True
        End Get
    End Property
#End Region

End Class
