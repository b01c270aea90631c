Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports Zendevio.Models

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class ApplicationLineViewModel

#Region "Properties"

#Region "Parent Table items from TransferedFrom_TuitionApplicantLK - tblTuitionApplicant "

#Region "SubsidyAmt"
    ''' <summary>
    ''' User code decides first. ForceFalse and ForceTrue skip the value check entirely. Under
    ''' CheckAvailability the field always shows outside View mode, and in View mode a zero amount
    ''' hides it. Any other result from UserCodeCheckVisibility falls through to False, so a new
    ''' enum value hides every field until it is handled here.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_SubsidyAmt_Visible As Boolean
        Get

            'Check UserCode
            Select Case UserCodeCheckVisibility(NameOf(TransferedFrom_SubsidyAmt))

                'Override to False always
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False

                    'Override to True always
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True

                    'Check if available
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckAvailability

                    'If we're in view mode only allow values that are set (anything not zero)
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Outside View mode a zero amount still shows.
                        If TransferedFrom_SubsidyAmt = 0 Then Return False
                    End If

                    Return True

            End Select

            'Default response
            Return False

        End Get
    End Property

#End Region

#Region "DiscountDsc"
    <VSEditor("tblTuitionApplicant", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property TransferedFrom_DiscountDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DiscountDsc Value)"
            ' The ?. operator gives Nothing when no applicant record is attached, so the
            ' description is Nothing rather than an error. The Visible check below then treats it
            ' as empty.
            Return m_TransferedFrom_TuitionApplicantLK?.DiscountDsc
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_DiscountDsc_Label As String
        Get
            Dim strResult As String = ""
            ' User code can supply the label through the ByRef strResult. Only when it returns
            ' False is the language lookup used, and that lookup's result replaces whatever
            ' strResult held.
            If Not UserGetLabelDsc(NameOf(TransferedFrom_DiscountDsc), strResult) Then
                ' The language key is the field name without the TransferedFrom_ prefix. The same
                ' pattern holds for every label in this region.
                strResult = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If

            Return strResult
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_DiscountDsc_Visible As Boolean
        Get

            'Check UserCode
            Select Case UserCodeCheckVisibility(NameOf(TransferedFrom_DiscountDsc))

                'Override to False always
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False

                    'Override to True always
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True

                    'Check if available
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckAvailability

                    'If we're in view mode only allow values that are set (anything not zero)
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB's = treats Nothing as equal to "", so in View mode a missing
                        ' description and an empty one are both hidden. A value of only spaces is
                        ' not empty and still shows.
                        If TransferedFrom_DiscountDsc = "" Then Return False
                    End If

                    Return True

            End Select

            'Default response
            Return False

        End Get
    End Property

#End Region

#Region "Discount"
    <VSEditor("tblTuitionApplicant", "Discount")>
    Public ReadOnly Property TransferedFrom_Discount As Decimal
        Get
            ' Design-time samples are non-zero or non-empty, so the View-mode checks in the
            ' Visible properties keep these fields visible in the designer.
            If Bootstrapper.IsDesignMode Then Return 1
            Return m_TransferedFrom_TuitionApplicantLK?.Discount
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Discount_Formatted As String
        Get
            Dim strResult As String = ""
            ' A True result from UserGetFormattedValue means strResult already holds the final
            ' text, and the culture-based formatting is skipped.
            If Not UserGetFormattedValue(NameOf(TransferedFrom_Discount), strResult) Then
                ' {0:c} takes the currency symbol, separators and decimal places from the thread's
                ' CurrentCulture. For example, 1234.5 gives "£1,234.50" under en-GB and "1.234,50
                ' €" under de-DE. A value supplied by user code replaces this completely.
                strResult = String.Format("{0:c}", TransferedFrom_Discount)
            End If

            Return strResult
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Discount_Label As String
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc(NameOf(TransferedFrom_Discount), strResult) Then
                strResult = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If

            Return strResult
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Discount_Visible As Boolean
        Get

            'Check UserCode
            Select Case UserCodeCheckVisibility(NameOf(TransferedFrom_Discount))

                'Override to False always
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False

                    'Override to True always
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True

                    'Check if available
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckAvailability

                    'If we're in view mode only allow values that are set (anything not zero)
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Exact decimal zero hides the field. A negative amount is non-zero and
                        ' still shows in View mode.
                        If TransferedFrom_Discount = 0 Then Return False
                    End If

                    Return True

            End Select

            'Default response
            Return False

        End Get
    End Property

#End Region

#Region "SiblingDiscountType"
    ''' <summary>
    ''' The editor attribute gives a maximum length of 1, so the type is a single-character code.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "SiblingDiscountType", MaxLength:=1)>
    Public ReadOnly Property TransferedFrom_SiblingDiscountType As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SiblingDiscountType Value)"
            Return m_TransferedFrom_TuitionApplicantLK?.SiblingDiscountType
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_SiblingDiscountType_Label As String
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc(NameOf(TransferedFrom_SiblingDiscountType), strResult) Then
                strResult = XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
            End If

            Return strResult
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_SiblingDiscountType_Visible As Boolean
        Get

            'Check UserCode
            Select Case UserCodeCheckVisibility(NameOf(TransferedFrom_SiblingDiscountType))

                'Override to False always
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False

                    'Override to True always
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True

                    'Check if available
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckAvailability

                    'If we're in view mode only allow values that are set (anything not zero)
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' As with DiscountDsc, Nothing and "" both count as empty here and hide
                        ' the field in View mode.
                        If TransferedFrom_SiblingDiscountType = "" Then Return False
                    End If

                    Return True

            End Select

            'Default response
            Return False

        End Get
    End Property

#End Region

#Region "SiblingDiscountValue"
    <VSEditor("tblTuitionApplicant", "SiblingDiscountValue")>
    Public ReadOnly Property TransferedFrom_SiblingDiscountValue As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return m_TransferedFrom_TuitionApplicantLK?.SiblingDiscountValue
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_SiblingDiscountValue_Formatted As String
        Get
            Dim strResult As String = ""
            If Not UserGetFormattedValue(NameOf(TransferedFrom_SiblingDiscountValue), strResult) Then
                ' This Single is written with plain {0}, with no currency symbol and no fixed
                ' decimals. For example, 2.5 gives "2.5" under en-GB and "2,5" under fr-FR, and 2
                ' gives "2", not "2.00".
                strResult = String.Format("{0}", TransferedFrom_SiblingDiscountValue)
            End If

            Return strResult
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_SiblingDiscountValue_Label As String
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc(NameOf(TransferedFrom_SiblingDiscountValue), strResult) Then
                strResult = XperiosLanguage.GetLanguageString("SiblingDiscountValue", "Sibling Discount Value")
            End If

            Return strResult
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_SiblingDiscountValue_Visible As Boolean
        Get

            'Check UserCode
            Select Case UserCodeCheckVisibility(NameOf(TransferedFrom_SiblingDiscountValue))

                'Override to False always
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False

                    'Override to True always
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True

                    'Check if available
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckAvailability

                    'If we're in view mode only allow values that are set (anything not zero)
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The Single is compared with exactly zero. Any non-zero value, however
                        ' small, keeps the field visible in View mode.
                        If TransferedFrom_SiblingDiscountValue = 0 Then Return False
                    End If

                    Return True

            End Select

            'Default response
            Return False

        End Get
    End Property

#End Region

#Region "SiblingDiscount"
    <VSEditor("tblTuitionApplicant", "SiblingDiscount")>
    Public ReadOnly Property TransferedFrom_SiblingDiscount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return m_TransferedFrom_TuitionApplicantLK?.SiblingDiscount
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_SiblingDiscount_Formatted As String
        Get
            Dim strResult As String = ""
            If Not UserGetFormattedValue(NameOf(TransferedFrom_SiblingDiscount), strResult) Then
                ' Same currency formatting and culture rule as Discount_Formatted.
                strResult = String.Format("{0:c}", TransferedFrom_SiblingDiscount)
            End If

            Return strResult
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_SiblingDiscount_Label As String
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc(NameOf(TransferedFrom_SiblingDiscount), strResult) Then
                strResult = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
            End If

            Return strResult
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_SiblingDiscount_Visible As Boolean
        Get

            'Check UserCode
            Select Case UserCodeCheckVisibility(NameOf(TransferedFrom_SiblingDiscount))

                'Override to False always
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False

                    'Override to True always
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True

                    'Check if available
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckAvailability

                    'If we're in view mode only allow values that are set (anything not zero)
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Exact decimal zero hides the field in View mode. Negative values still
                        ' show.
                        If TransferedFrom_SiblingDiscount = 0 Then Return False
                    End If

                    Return True

            End Select

            'Default response
            Return False

        End Get
    End Property

#End Region

#Region "MultiDiscountType"
    ''' <summary>
    ''' The maximum length is 1, the same as SiblingDiscountType.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "MultiDiscountType", MaxLength:=1)>
    Public ReadOnly Property TransferedFrom_MultiDiscountType As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(MultiDiscountType Value)"
            Return m_TransferedFrom_TuitionApplicantLK?.MultiDiscountType
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_MultiDiscountType_Formatted As String
        Get
            Dim strResult As String = ""
            If Not UserGetFormattedValue(NameOf(TransferedFrom_MultiDiscountType), strResult) Then
                If TransferedFrom_MultiDiscountType Is Nothing Then
                    strResult = ""
                Else
                    Select Case TransferedFrom_MultiDiscountType
                        Case Else
                            strResult = ""
                    End Select
                End If
            End If

            Return strResult
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_MultiDiscountType_Label As String
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc(NameOf(TransferedFrom_MultiDiscountType), strResult) Then
                strResult = XperiosLanguage.GetLanguageString("MultiDiscountType", "Multi Discount Type")
            End If

            Return strResult
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_MultiDiscountType_Visible As Boolean
        Get

            'Check UserCode
            Select Case UserCodeCheckVisibility(NameOf(TransferedFrom_MultiDiscountType))

                'Override to False always
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False

                    'Override to True always
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True

                    'Check if available
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckAvailability

                    'If we're in view mode only allow values that are set (anything not zero)
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing and "" both count as empty under VB string comparison, so a
                        ' missing type is hidden in View mode.
                        If TransferedFrom_MultiDiscountType = "" Then Return False
                    End If

                    Return True

            End Select

            'Default response
            Return False

        End Get
    End Property

#End Region

#Region "MultiDiscountValue"
    <VSEditor("tblTuitionApplicant", "MultiDiscountValue")>
    Public ReadOnly Property TransferedFrom_MultiDiscountValue As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return m_TransferedFrom_TuitionApplicantLK?.MultiDiscountValue
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_MultiDiscountValue_Formatted As String
        Get
            Dim strResult As String = ""
            If Not UserGetFormattedValue(NameOf(TransferedFrom_MultiDiscountValue), strResult) Then
                ' Same plain formatting as SiblingDiscountValue. It is not shown as currency, and
                ' the decimals depend on the stored Single.
                strResult = String.Format("{0}", TransferedFrom_MultiDiscountValue)
            End If

            Return strResult
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_MultiDiscountValue_Label As String
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc(NameOf(TransferedFrom_MultiDiscountValue), strResult) Then
                strResult = XperiosLanguage.GetLanguageString("MultiDiscountValue", "Multi Discount Value")
            End If

            Return strResult
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_MultiDiscountValue_Visible As Boolean
        Get

            'Check UserCode
            Select Case UserCodeCheckVisibility(NameOf(TransferedFrom_MultiDiscountValue))

                'Override to False always
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False

                    'Override to True always
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True

                    'Check if available
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckAvailability

                    'If we're in view mode only allow values that are set (anything not zero)
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Same exact-zero test as SiblingDiscountValue.
                        If TransferedFrom_MultiDiscountValue = 0 Then Return False
                    End If

                    Return True

            End Select

            'Default response
            Return False

        End Get
    End Property

#End Region

#Region "MultiDiscount"
    <VSEditor("tblTuitionApplicant", "MultiDiscount")>
    Public ReadOnly Property TransferedFrom_MultiDiscount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return m_TransferedFrom_TuitionApplicantLK?.MultiDiscount
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_MultiDiscount_Formatted As String
        Get
            Dim strResult As String = ""
            If Not UserGetFormattedValue(NameOf(TransferedFrom_MultiDiscount), strResult) Then
                ' Same currency formatting and culture rule as Discount_Formatted.
                strResult = String.Format("{0:c}", TransferedFrom_MultiDiscount)
            End If

            Return strResult
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_MultiDiscount_Label As String
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc(NameOf(TransferedFrom_MultiDiscount), strResult) Then
                strResult = XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
            End If

            Return strResult
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_MultiDiscount_Visible As Boolean
        Get

            'Check UserCode
            Select Case UserCodeCheckVisibility(NameOf(TransferedFrom_MultiDiscount))

                'Override to False always
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False

                    'Override to True always
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True

                    'Check if available
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckAvailability

                    'If we're in view mode only allow values that are set (anything not zero)
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If TransferedFrom_MultiDiscount = 0 Then Return False
                    End If

                    Return True

            End Select

            'Default response
            Return False

        End Get
    End Property

#End Region

#Region "GoodsValue"
    <VSEditor("tblTuitionApplicant", "GoodsValue")>
    Public ReadOnly Property TransferedFrom_GoodsValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return m_TransferedFrom_TuitionApplicantLK?.GoodsValue
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_GoodsValue_Formatted As String
        Get
            Dim strResult As String = ""
            If Not UserGetFormattedValue(NameOf(TransferedFrom_GoodsValue), strResult) Then
                ' Same currency formatting and culture rule as Discount_Formatted.
                strResult = String.Format("{0:c}", TransferedFrom_GoodsValue)
            End If

            Return strResult
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_GoodsValue_Label As String
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc(NameOf(TransferedFrom_GoodsValue), strResult) Then
                strResult = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            End If

            Return strResult
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_GoodsValue_Visible As Boolean
        Get

            'Check UserCode
            Select Case UserCodeCheckVisibility(NameOf(TransferedFrom_GoodsValue))

                'Override to False always
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False

                    'Override to True always
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True

                    'Check if available
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckAvailability

                    'If we're in view mode only allow values that are set (anything not zero)
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A goods value of exactly zero is hidden in View mode.
                        If TransferedFrom_GoodsValue = 0 Then Return False
                    End If

                    Return True

            End Select

            'Default response
            Return False

        End Get
    End Property

#End Region

#Region "VATValue"
    <VSEditor("tblTuitionApplicant", "VATValue")>
    Public ReadOnly Property TransferedFrom_VATValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return m_TransferedFrom_TuitionApplicantLK?.VATValue
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_VATValue_Formatted As String
        Get
            Dim strResult As String = ""
            If Not UserGetFormattedValue(NameOf(TransferedFrom_VATValue), strResult) Then
                ' Same currency formatting and culture rule as Discount_Formatted.
                strResult = String.Format("{0:c}", TransferedFrom_VATValue)
            End If

            Return strResult
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_VATValue_Label As String
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc(NameOf(TransferedFrom_VATValue), strResult) Then
                strResult = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            End If

            Return strResult
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_VATValue_Visible As Boolean
        Get

            'Check UserCode
            Select Case UserCodeCheckVisibility(NameOf(TransferedFrom_VATValue))

                'Override to False always
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False

                    'Override to True always
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True

                    'Check if available
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckAvailability

                    'If we're in view mode only allow values that are set (anything not zero)
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A VAT value of exactly zero is hidden in View mode, even when the goods
                        ' value is shown.
                        If TransferedFrom_VATValue = 0 Then Return False
                    End If

                    Return True

            End Select

            'Default response
            Return False

        End Get
    End Property

#End Region

#Region "LedgerCode"
    <VSEditor("tblTuitionApplicant", "LedgerCode")>
    Public ReadOnly Property TransferedFrom_LedgerCode As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The property is a Guid?, so ?. passes Nothing through when no applicant record is
            ' attached. The View-mode check then hides the field.
            Return m_TransferedFrom_TuitionApplicantLK?.LedgerCode
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_LedgerCode_Label As String
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc(NameOf(TransferedFrom_LedgerCode), strResult) Then
                strResult = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If

            Return strResult
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_LedgerCode_Visible As Boolean
        Get

            'Check UserCode
            Select Case UserCodeCheckVisibility(NameOf(TransferedFrom_LedgerCode))

                'Override to False always
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False

                    'Override to True always
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True

                    'Check if available
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckAvailability

                    'If we're in view mode only allow values that are set (anything not zero)
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Only Nothing hides the ledger code. Any Guid value, whatever its
                        ' content, counts as set and is shown.
                        If TransferedFrom_LedgerCode Is Nothing Then Return False
                    End If

                    Return True

            End Select

            'Default response
            Return False

        End Get
    End Property

#End Region

#Region "Narrative"
    <VSEditor("tblTuitionApplicant", "Narrative", MaxLength:=255)>
    Public ReadOnly Property TransferedFrom_Narrative As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Narrative Value)"
            Return m_TransferedFrom_TuitionApplicantLK?.Narrative
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Narrative_Label As String
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc(NameOf(TransferedFrom_Narrative), strResult) Then
                strResult = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If

            Return strResult
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Narrative_Visible As Boolean
        Get

            'Check UserCode
            Select Case UserCodeCheckVisibility(NameOf(TransferedFrom_Narrative))

                'Override to False always
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False

                    'Override to True always
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True

                    'Check if available
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckAvailability

                    'If we're in view mode only allow values that are set (anything not zero)
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing and "" both hide the narrative in View mode, following VB's
                        ' string equality rule.
                        If TransferedFrom_Narrative = "" Then Return False
                    End If

                    Return True

            End Select

            'Default response
            Return False

        End Get
    End Property

#End Region

#Region "FinishDate"
    <VSEditor("tblTuitionApplicant", "FinishDate")>
    Public ReadOnly Property TransferedFrom_FinishDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CType("01-Jan-2000", Date)
            ' A missing applicant record or a missing date both give Nothing. That hides the field
            ' in View mode and formats as "".
            Return m_TransferedFrom_TuitionApplicantLK?.FinishDate
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_FinishDate_Formatted As String
        Get
            Dim strResult As String = ""
            If Not UserGetFormattedValue(NameOf(TransferedFrom_FinishDate), strResult) Then
                ' Dates are formatted with CurrentUICulture, but the currency and number values
                ' use String.Format with no provider, which means CurrentCulture. Month names
                ' therefore follow the UI language, while currency symbols and separators follow
                ' the regional setting. For example, 1 January 2000 under an en-GB UI culture
                ' gives "01-Jan-00". Without a value the result stays "".
                If TransferedFrom_FinishDate.HasValue Then strResult = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TransferedFrom_FinishDate)
            End If

            Return strResult
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_FinishDate_Label As String
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc(NameOf(TransferedFrom_FinishDate), strResult) Then
                strResult = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
            End If

            Return strResult
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_FinishDate_Visible As Boolean
        Get

            'Check UserCode
            Select Case UserCodeCheckVisibility(NameOf(TransferedFrom_FinishDate))

                'Override to False always
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False

                    'Override to True always
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True

                    'Check if available
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckAvailability

                    'If we're in view mode only allow values that are set (anything not zero)
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Only Nothing hides the date. Any stored date, including the earliest
                        ' possible one, counts as set.
                        If TransferedFrom_FinishDate Is Nothing Then Return False
                    End If

                    Return True

            End Select

            'Default response
            Return False

        End Get
    End Property

#End Region

#Region "LeaveRequestNotificationDate"
    <VSEditor("tblTuitionApplicant", "LeaveRequestNotificationDate")>
    Public ReadOnly Property TransferedFrom_LeaveRequestNotificationDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CType("01-Jan-2000", Date)
            Return m_TransferedFrom_TuitionApplicantLK?.LeaveRequestNotificationDate
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_LeaveRequestNotificationDate_Formatted As String
        Get
            Dim strResult As String = ""
            If Not UserGetFormattedValue(NameOf(TransferedFrom_LeaveRequestNotificationDate), strResult) Then
                ' Same rule as FinishDate: month names follow CurrentUICulture, with a two-digit
                ' year, so 1 January 2000 becomes "01-Jan-00" under en-GB. With no date the result
                ' is "".
                If TransferedFrom_LeaveRequestNotificationDate.HasValue Then strResult = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TransferedFrom_LeaveRequestNotificationDate)
            End If

            Return strResult
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_LeaveRequestNotificationDate_Label As String
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc(NameOf(TransferedFrom_LeaveRequestNotificationDate), strResult) Then
                ' The key is the full field name, but the second argument is the shorter text
                ' "Notification", not a spaced form of the name.
                strResult = XperiosLanguage.GetLanguageString("LeaveRequestNotificationDate", "Notification")
            End If

            Return strResult
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_LeaveRequestNotificationDate_Visible As Boolean
        Get

            'Check UserCode
            Select Case UserCodeCheckVisibility(NameOf(TransferedFrom_LeaveRequestNotificationDate))

                'Override to False always
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceFalse
                    Return False

                    'Override to True always
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceTrue
                    Return True

                    'Check if available
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckAvailability

                    'If we're in view mode only allow values that are set (anything not zero)
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Only Nothing hides this date in View mode.
                        If TransferedFrom_LeaveRequestNotificationDate Is Nothing Then Return False
                    End If

                    Return True

            End Select

            'Default response
            Return False

        End Get
    End Property

#End Region

#Region "LeaveRequestDate"
    <VSEditor("tblTuitionApplicant", "LeaveRequestDate")>
    Public ReadOnly Property TransferedFrom_LeaveRequestDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CType("01-Jan-2000", Date)
            ' Nothing flows through from a missing applicant record, the same as the other dates.
            Return m_TransferedFrom_TuitionApplicantLK?.LeaveRequestDate
        End Get
    End Property
#End Region

#End Region

#End Region

End Class
