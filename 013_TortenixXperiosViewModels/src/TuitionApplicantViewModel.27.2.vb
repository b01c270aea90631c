' Exposes three money amounts (delivery amount, delivery VAT value and deposit amount) read from
' the hire record reached through HireID_HireLK, each with formatted-text, label and visibility
' companions. Each amount returns 1 in design mode, and 0 when HireID_HireLK is Nothing or the
' value is missing. Each companion first asks a hook method (UserGetFormattedValue,
' UserGetLabelDsc or UserCodeCheckVisibility), keyed by the property name as a literal string. It
' uses its built-in behaviour only when the hook returns False or UseDefault. The key strings are
' literals, so they do not follow a rename of the property.
Option Strict Off
Option Explicit On
Imports Tortenix.Core
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Core.ViewModels

Partial Public Class TuitionApplicantViewModel

















    ''' <summary>
    ''' The attribute ties this property to the DeliveryAmt column of tblHire; in design mode the
    ''' fixed 1 is returned without touching HireID_HireLK.
    ''' </summary>
    <VSEditor("tblHire", "DeliveryAmt")>
    Public ReadOnly Property HireID_DeliveryAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            End If
            ' The null-conditional gives Nothing when HireID_HireLK is Nothing, and If(…, 0D)
            ' turns that into 0, so a missing hire reads as zero rather than throwing.
            Return If(HireID_HireLK?.DeliveryAmt, 0D)
        End Get
    End Property

    ReadOnly Property HireID_DeliveryAmt_Formatted As String
        Get
            ' The property's return variable starts as "" and is handed to the hook; when the hook
            ' returns False, the currency fallback below overwrites it.
            HireID_DeliveryAmt_Formatted = ""

            If UserGetFormattedValue("HireID_DeliveryAmt", HireID_DeliveryAmt_Formatted) = False Then
                ' "{0:c}" uses the current culture's currency format, so 12.5 under en-GB becomes
                ' "£12.50".
                HireID_DeliveryAmt_Formatted = String.Format("{0:c}", HireID_DeliveryAmt)
            End If
        End Get
    End Property

    ReadOnly Property HireID_DeliveryAmt_Label As String
        Get
            HireID_DeliveryAmt_Label = ""

            If UserGetLabelDsc("HireID_DeliveryAmt", HireID_DeliveryAmt_Label) = False Then
                ' Reached only when the label hook returns False.
                HireID_DeliveryAmt_Label = XperiosLanguage.GetLanguageString("DeliveryAmt", "Delivery Amt")
            End If
        End Get
    End Property
    ReadOnly Property HireID_DeliveryAmt_Visible As Boolean
        Get
            Dim visibility = UserCodeCheckVisibility("HireID_DeliveryAmt")

            ' DoNotShow hides the field, AlwaysShow shows it, and UseDefault applies the view-mode
            ' rule below; any other value hides it.
            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' Only Read mode hides a zero amount; for example, with no hire the amount
                        ' is 0 and the field is hidden, while in every other view mode the field
                        ' stays visible.
                        If Me.HireID_DeliveryAmt = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblHire", "DeliveryVATValue")>
    Public ReadOnly Property HireID_DeliveryVATValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            End If
            ' Same null-to-zero fallback as HireID_DeliveryAmt, reading DeliveryVATValue instead.
            Return If(HireID_HireLK?.DeliveryVATValue, 0D)
        End Get
    End Property

    ReadOnly Property HireID_DeliveryVATValue_Formatted As String
        Get
            HireID_DeliveryVATValue_Formatted = ""

            If UserGetFormattedValue("HireID_DeliveryVATValue", HireID_DeliveryVATValue_Formatted) = False Then
                HireID_DeliveryVATValue_Formatted = String.Format("{0:c}", HireID_DeliveryVATValue)
            End If
        End Get
    End Property

    ReadOnly Property HireID_DeliveryVATValue_Label As String
        Get
            HireID_DeliveryVATValue_Label = ""

            If UserGetLabelDsc("HireID_DeliveryVATValue", HireID_DeliveryVATValue_Label) = False Then
                HireID_DeliveryVATValue_Label = XperiosLanguage.GetLanguageString("DeliveryVATValue", "Delivery VATValue")
            End If
        End Get
    End Property
    ReadOnly Property HireID_DeliveryVATValue_Visible As Boolean
        Get
            Dim visibility = UserCodeCheckVisibility("HireID_DeliveryVATValue")

            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' A zero VAT value is hidden only in Read mode; in design mode the value
                        ' is 1, so the field shows there.
                        If Me.HireID_DeliveryVATValue = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblHire", "DepositAmt")>
    Public ReadOnly Property HireID_DepositAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            End If
            ' With no hire the deposit falls back to 0, which in Read mode also hides it through
            ' HireID_DepositAmt_Visible.
            Return If(HireID_HireLK?.DepositAmt, 0D)
        End Get
    End Property

    ReadOnly Property HireID_DepositAmt_Formatted As String
        Get
            HireID_DepositAmt_Formatted = ""

            If UserGetFormattedValue("HireID_DepositAmt", HireID_DepositAmt_Formatted) = False Then
                HireID_DepositAmt_Formatted = String.Format("{0:c}", HireID_DepositAmt)
            End If
        End Get
    End Property

    ReadOnly Property HireID_DepositAmt_Label As String
        Get
            HireID_DepositAmt_Label = ""

            If UserGetLabelDsc("HireID_DepositAmt", HireID_DepositAmt_Label) = False Then
                HireID_DepositAmt_Label = XperiosLanguage.GetLanguageString("DepositAmt", "Deposit Amt")
            End If
        End Get
    End Property
    ReadOnly Property HireID_DepositAmt_Visible As Boolean
        Get
            Dim visibility = UserCodeCheckVisibility("HireID_DepositAmt")

            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.DoNotShow
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' Only exactly 0 hides the field, so a negative deposit still counts as
                        ' non-zero and is shown in Read mode.
                        If Me.HireID_DepositAmt = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property















End Class
