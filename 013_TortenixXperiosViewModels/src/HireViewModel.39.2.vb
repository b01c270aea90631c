' Exposes the delivery amount and delivery VAT value of the hire record reached through
' ProgressedFrom_HireLK as read-only bindable properties. Each value comes with formatted text and
' a label, and the amount also has a visibility flag. Each companion property first asks a user
' hook (UserGetFormattedValue, UserGetLabelDsc, UserCodeCheckVisibility) and uses a built-in
' default only when the hook declines. Values are read from the linked record on every get, so
' nothing is cached.
Imports Tortenix.Core 
Imports Tortenix.Core.ViewModels 
Imports Zendevio.ViewModels 
Imports Tortenix.Xperios.DataProxy 
Imports Zendevio.Models 
Imports Tortenix.Xperios.ClientServices 
Imports Tortenix.Xperios.Shared.ViewModels 
Imports Tortenix.Xperios.Models 

Partial Public Class HireViewModel



















































    <VSEditor("tblHire", "DeliveryAmt")>
    Public ReadOnly Property ProgressedFrom_DeliveryAmt As Decimal
        Get
            ' In design mode a fixed 1.0 is returned so designers show a non-zero sample; outside
            ' design mode a missing linked record yields 0.
            If Bootstrapper.IsDesignMode Then Return 1.0

            Return If(ProgressedFrom_HireLK?.DeliveryAmt, 0D)
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_DeliveryAmt_Formatted As String
        Get
            Dim strFormatted As String = ""

            ' The hook may supply the text; when it returns False, the value is formatted as
            ' currency under the current culture.
            If UserGetFormattedValue("ProgressedFrom_DeliveryAmt", strFormatted) = False Then
                strFormatted = String.Format("{0:c}", ProgressedFrom_DeliveryAmt)
            End If

            Return strFormatted
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_DeliveryAmt_Label As String
        Get
            Dim strLabel As String = ""

            If UserGetLabelDsc("ProgressedFrom_DeliveryAmt", strLabel) = False Then
                ' Falls back to the language string keyed DeliveryAmt, so labels follow the active
                ' language.
                strLabel = XperiosLanguage.GetLanguageString("DeliveryAmt", "Delivery Amt")
            End If

            Return strLabel
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_DeliveryAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressedFrom_DeliveryAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    ProgressedFrom_DeliveryAmt_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    ProgressedFrom_DeliveryAmt_Visible = True
                ' Only in Form view is the field hidden when the amount is zero, e.g. a linked
                ' hire with DeliveryAmt 0 or no linked hire at all; other view modes show it
                ' regardless of value.
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotInDesignMode
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Form Then
                        If ProgressedFrom_DeliveryAmt = 0 Then
                            ProgressedFrom_DeliveryAmt_Visible = False
                        Else
                            ProgressedFrom_DeliveryAmt_Visible = True
                        End If
                    Else
                        ProgressedFrom_DeliveryAmt_Visible = True
                    End If

                ' Any hook result not handled above hides the field.
                Case Else
                    ProgressedFrom_DeliveryAmt_Visible = False
            End Select
        End Get
    End Property

    <VSEditor("tblHire", "DeliveryVATValue")>
    Public ReadOnly Property ProgressedFrom_DeliveryVATValue As Decimal
        Get
            ' Uses the same design-mode sample and null fallback as the delivery amount.
            If Bootstrapper.IsDesignMode Then Return 1.0

            Return If(ProgressedFrom_HireLK?.DeliveryVATValue, 0D)
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_DeliveryVATValue_Formatted As String
        Get
            Dim strFormatted As String = ""

            If UserGetFormattedValue("ProgressedFrom_DeliveryVATValue", strFormatted) = False Then
                strFormatted = String.Format("{0:c}", ProgressedFrom_DeliveryVATValue)
            End If

            Return strFormatted
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_DeliveryVATValue_Label As String
        Get
            Dim strLabel As String = ""

            If UserGetLabelDsc("ProgressedFrom_DeliveryVATValue", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("DeliveryVATValue", "Delivery VATValue")
            End If

            Return strLabel
        End Get
    End Property

End Class
