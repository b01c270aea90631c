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

End Class
