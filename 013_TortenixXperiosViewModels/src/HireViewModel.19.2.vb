Imports System.Xml.Serialization
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports Zendevio.Models
Imports System.Text.RegularExpressions
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels.LKDLInvoiceLineViewModel

Partial Public Class HireViewModel
    Inherits PupilActivityViewModel

#Region "Fields - DLInvoiceLine"

#Region "Field: DLInvoiceLine.Discount"

    ''' <summary>
    ''' Each field below follows one pattern. The value is read from
    ''' Term2InvoiceLineID_DLInvoiceLineLK. _Formatted and _Label check a user override first
    ''' and only fall back to the built-in text when none is reported. _Visible applies the
    ''' user's CheckVisibility setting before any mode rule.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_Discount_Formatted As String
        Get
            ' result is returned only when UserGetFormattedValue returns True. In that case
            ' even an empty string wins over the currency default below.
            Dim result = ""
            If UserGetFormattedValue("Term2InvoiceLineID_Discount", result) Then Return result
            ' The "c" specifier uses the current culture's currency symbol and decimal places;
            ' for example, 12.5 becomes £12.50 under en-GB.
            Return $"{Term2InvoiceLineID_Discount:c}"
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_Discount_Label As String
        Get
            Dim result = ""
            ' A user label for this key takes precedence over the language string.
            If UserGetLabelDsc("Term2InvoiceLineID_Discount", result) Then Return result
            Return XperiosLanguage.GetLanguageString("Discount", "Discount")
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_Discount_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_Discount")
                ' HideAlways and ShowAlways decide the result outright and skip the ViewMode
                ' rule entirely.
                Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways : result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' This uses = Nothing rather than Is Nothing, so for a value type
                            ' the type's default counts as empty, which for a number is zero.
                            ' A line with a zero discount therefore hides the field in View
                            ' mode.
                            If Term2InvoiceLineID_Discount = Nothing Then result = False Else result = True
                        Case Else
                            result = True
                    End Select
                ' Any CheckVisibilityEnum value other than the three handled above hides the
                ' field. A newly added member therefore falls through to hidden until it gets
                ' its own case.
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property
#End Region

#Region "Field: DLInvoiceLine.GoodsValue"

    ''' <summary>
    ''' VSEditor ties this read-only property to the GoodsValue column of tblDLInvoiceLine. The
    ''' getter itself only ever returns the design-mode value or the linked line's value.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "GoodsValue")>
    Public ReadOnly Property Term2InvoiceLineID_GoodsValue As Decimal
        Get
            ' In design mode the linked invoice line is never read. Returning 1 rather than 0
            ' keeps the field visible under the View-mode rule, which hides zero.
            If Bootstrapper.IsDesignMode Then Return 1
            ' The value is read through Term2InvoiceLineID_DLInvoiceLineLK on every access;
            ' nothing is cached here. Each _Formatted or _Visible call reads it again.
            Return Term2InvoiceLineID_DLInvoiceLineLK?.GoodsValue
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_GoodsValue_Formatted As String
        Get
            Dim result = ""
            If UserGetFormattedValue("Term2InvoiceLineID_GoodsValue", result) Then Return result
            Return $"{Term2InvoiceLineID_GoodsValue:c}"
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_GoodsValue_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("Term2InvoiceLineID_GoodsValue", result) Then Return result
            Return XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_GoodsValue_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_GoodsValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways : result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Under UseDefault in View mode, comparing a Decimal with Nothing
                            ' compares it with 0D, so a goods value of zero counts as empty.
                            ' For example, 0.00 hides the field and 0.01 shows it. Every other
                            ' ViewMode shows the field whatever the value.
                            If Term2InvoiceLineID_GoodsValue = Nothing Then result = False Else result = True
                        Case Else
                            result = True
                    End Select
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property
#End Region

#Region "Field: DLInvoiceLine.VATValue"

    <VSEditor("tblDLInvoiceLine", "VATValue")>
    Public ReadOnly Property Term2InvoiceLineID_VATValue As Decimal
        Get
            ' In design mode the VAT value is 1, which keeps the field visible in View mode,
            ' where zero is hidden.
            If Bootstrapper.IsDesignMode Then Return 1
            Return Term2InvoiceLineID_DLInvoiceLineLK?.VATValue
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_VATValue_Formatted As String
        Get
            Dim result = ""
            If UserGetFormattedValue("Term2InvoiceLineID_VATValue", result) Then Return result
            Return $"{Term2InvoiceLineID_VATValue:c}"
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_VATValue_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("Term2InvoiceLineID_VATValue", result) Then Return result
            ' A user label for VATValue takes precedence over the language string.
            Return XperiosLanguage.GetLanguageString("VATValue", "VATValue")
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_VATValue_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_VATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways : result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Nothing is 0D here, so a line with no VAT, such as 0.00, hides
                            ' the VAT field in View mode even though zero is a real amount.
                            If Term2InvoiceLineID_VATValue = Nothing Then result = False Else result = True
                        Case Else
                            result = True
                    End Select
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property
#End Region

#Region "Field: DLInvoiceLine.Narrative"

    ''' <summary>
    ''' MaxLength:=255 is declared on the editor attribute only. This getter returns the linked
    ''' narrative unchanged and does not cut it to that length.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Narrative", MaxLength:=255)>
    Public ReadOnly Property Term2InvoiceLineID_Narrative As String
        Get
            ' The design-mode narrative is non-empty, so it also passes the View-mode empty
            ' check.
            If Bootstrapper.IsDesignMode Then Return "(Narrative Value)"
            Return Term2InvoiceLineID_DLInvoiceLineLK?.Narrative
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_Narrative_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("Term2InvoiceLineID_Narrative", result) Then Return result
            Return XperiosLanguage.GetLanguageString("Narrative", "Narrative")
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_Narrative_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways : result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' VB string equality treats Nothing and "" as equal, so an unset
                            ' narrative and an empty one both hide the field in View mode. A
                            ' narrative made only of spaces is not equal to "" and stays
                            ' visible.
                            If Term2InvoiceLineID_Narrative = "" Then result = False Else result = True
                        Case Else
                            result = True
                    End Select
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property
#End Region

#Region "Field: DLInvoiceLine.LedgerCode"

    <VSEditor("tblDLInvoiceLine", "LedgerCode")>
    Public ReadOnly Property Term2InvoiceLineID_LedgerCode As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Term2InvoiceLineID_DLInvoiceLineLK?.LedgerCode
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_LedgerCode_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("Term2InvoiceLineID_LedgerCode", result) Then Return result
            Return XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_LedgerCode_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways : result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' LedgerCode is a non-nullable Guid, so there is no empty check. A Select
                    ' with only Case Else yields True for every ViewMode, so under UseDefault
                    ' the field is always shown.
                    Select Case Me.ViewMode
                        Case Else
                            result = True
                    End Select
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property
#End Region

#Region "Field: DLInvoiceLine.ServiceType"

    <VSEditor("tblDLInvoiceLine", "ServiceType")>
    Public ReadOnly Property Term2InvoiceLineID_ServiceType As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Term2InvoiceLineID_DLInvoiceLineLK?.ServiceType
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_ServiceType_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("Term2InvoiceLineID_ServiceType", result) Then Return result
            Return XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_ServiceType_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways : result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' ServiceType is a non-nullable Guid with no empty check; under UseDefault
                    ' every ViewMode shows it.
                    Select Case Me.ViewMode
                        Case Else
                            result = True
                    End Select
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property
#End Region

#Region "Field: DLInvoiceLine.SourceType"

    <VSEditor("tblDLInvoiceLine", "SourceType")>
    Public ReadOnly Property Term2InvoiceLineID_SourceType As Byte
        Get
            ' In design mode the source type is 0, which formats as "Manual" unless a
            ' user-formatted value is set.
            If Bootstrapper.IsDesignMode Then Return 0
            ' SourceType is a Byte, so valid codes run from 0 to 255, and only the codes
            ' listed in _Formatted get a caption.
            Return Term2InvoiceLineID_DLInvoiceLineLK?.SourceType
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_SourceType_Formatted As String
        Get
            Dim result = ""
            ' A user-formatted value replaces the whole code-to-caption mapping below,
            ' including for codes the mapping does not know.
            If UserGetFormattedValue("Term2InvoiceLineID_SourceType", result) Then Return result
            ' Codes not listed here, such as 7 or 20, produce an empty string rather than an
            ' error. These captions are fixed English text and, unlike the labels, do not pass
            ' through XperiosLanguage. The order of the cases has no effect because each one
            ' is a distinct constant.
            Select Case Term2InvoiceLineID_SourceType
                Case 0 : result = "Manual"
                Case 1 : result = "Tuition Charge"
                Case 11 : result = "Audition"
                Case 12 : result = "Event Charge"
                Case 13 : result = "Study Charge"
                Case 15 : result = "Exam Session Charge"
                Case 16 : result = "Group Membership Extra"
                Case 17 : result = "Event Extra"
                Case 18 : result = "Exam Session Accompanist"
                Case 19 : result = "Delivery Charge"
                ' Codes 2 to 6 appear after the two-digit codes, but Select Case matches by
                ' value, so their position does not matter.
                Case 2 : result = "Group Membership"
                Case 3 : result = "Hire Charge"
                Case 4 : result = "School Contract"
                Case 5 : result = "Tuition Subsidy"
                Case 6 : result = "Hire Subsidy"
                Case Else
                    result = ""
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_SourceType_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("Term2InvoiceLineID_SourceType", result) Then Return result
            ' A user label for SourceType takes precedence over the language string.
            Return XperiosLanguage.GetLanguageString("SourceType", "Source Type")
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_SourceType_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways : result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' SourceType is a Byte with no empty check, so a code of 0 is still shown
                    ' in View mode, unlike the zero amounts above.
                    Select Case Me.ViewMode
                        Case Else
                            result = True
                    End Select
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The per-option flags have no ViewMode branch, so under UseDefault each option is always
    ''' shown. Each flag is looked up by its own key: the field key plus the option name without
    ''' spaces. Changing the string changes which setting is read.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_Manual_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_Manual")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways : result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_SourceType_TuitionCharge_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_TuitionCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways : result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_SourceType_Audition_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_Audition")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways : result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_SourceType_EventCharge_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_EventCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways : result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_SourceType_StudyCharge_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_StudyCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways : result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_SourceType_ExamSessionCharge_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_ExamSessionCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways : result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_SourceType_GroupMembershipExtra_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_GroupMembershipExtra")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways : result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_SourceType_EventExtra_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_EventExtra")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways : result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_SourceType_ExamSessionAccompanist_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_ExamSessionAccompanist")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways : result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_SourceType_DeliveryCharge_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_DeliveryCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways : result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_SourceType_GroupMembership_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_GroupMembership")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways : result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_SourceType_HireCharge_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_HireCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways : result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_SourceType_SchoolContract_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_SchoolContract")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways : result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_SourceType_TuitionSubsidy_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_TuitionSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways : result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_SourceType_HireSubsidy_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_HireSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways : result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property
#End Region

#Region "Field: DLInvoiceLine.SourceID"

    <VSEditor("tblDLInvoiceLine", "SourceID")>
    Public ReadOnly Property Term2InvoiceLineID_SourceID As Guid?
        Get
            ' In design mode SourceID always has a value, so the View-mode Is Nothing check
            ' shows the field.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Term2InvoiceLineID_DLInvoiceLineLK?.SourceID
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_SourceID_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("Term2InvoiceLineID_SourceID", result) Then Return result
            Return XperiosLanguage.GetLanguageString("SourceID", "Source ID")
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_SourceID_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceID")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways : result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' The Guid? is tested with Is Nothing, so only a missing SourceID
                            ' hides the field in View mode. Any Guid value at all shows it.
                            If Term2InvoiceLineID_SourceID Is Nothing Then result = False Else result = True
                        Case Else
                            result = True
                    End Select
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property
#End Region

#Region "Field: DLInvoiceLine.ActivityRate"

    <VSEditor("tblDLInvoiceLine", "ActivityRate")>
    Public ReadOnly Property Term2InvoiceLineID_ActivityRate As Guid?
        Get
            ' In design mode ActivityRate always has a value, so the field shows in View mode.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Term2InvoiceLineID_DLInvoiceLineLK?.ActivityRate
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_ActivityRate_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("Term2InvoiceLineID_ActivityRate", result) Then Return result
            Return XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_ActivityRate_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways : result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Only a missing ActivityRate hides the field in View mode. Any
                            ' Guid value shows it.
                            If Term2InvoiceLineID_ActivityRate Is Nothing Then result = False Else result = True
                        Case Else
                            result = True
                    End Select
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property
#End Region

#Region "Field: DLInvoiceLine.PupilID"

    <VSEditor("tblDLInvoiceLine", "PupilID")>
    Public ReadOnly Property Term2InvoiceLineID_PupilID As Guid?
        Get
            ' In design mode PupilID always has a value, so the field shows in View mode.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Term2InvoiceLineID_DLInvoiceLineLK?.PupilID
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_PupilID_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("Term2InvoiceLineID_PupilID", result) Then Return result
            Return XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_PupilID_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideAlways : result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowAlways : result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Only a missing PupilID hides the field in View mode. Any Guid
                            ' value shows it.
                            If Term2InvoiceLineID_PupilID Is Nothing Then result = False Else result = True
                        Case Else
                            result = True
                    End Select
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property
#End Region

#Region "Field: DLInvoiceLine.PaidValue"

    <VSEditor("tblDLInvoiceLine", "PaidValue")>
    Public ReadOnly Property Term2InvoiceLineID_PaidValue As Decimal
        Get
            ' In design mode PaidValue is 1, so the formatted text is a non-zero currency
            ' amount.
            If Bootstrapper.IsDesignMode Then Return 1
            Return Term2InvoiceLineID_DLInvoiceLineLK?.PaidValue
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_PaidValue_Formatted As String
        Get
            Dim result = ""
            If UserGetFormattedValue("Term2InvoiceLineID_PaidValue", result) Then Return result
            ' The user override is checked first; without one, the paid amount uses the
            ' current culture's currency format, e.g. 40 becomes £40.00 under en-GB.
            Return $"{Term2InvoiceLineID_PaidValue:c}"
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_PaidValue_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("Term2InvoiceLineID_PaidValue", result) Then Return result
            Return XperiosLanguage.GetLanguageString("PaidValue", "Paid Value")
        End Get
    End Property
#End Region

#End Region

End Class
