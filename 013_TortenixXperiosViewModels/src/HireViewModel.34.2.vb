' Exposes amounts from the hire this one was transferred from as read-only properties, each paired
' with formatted, label and visibility companions. Every amount getter reads the linked
' TransferedFrom_HireLK view model and returns 1 at design time so the designer shows a sample
' value. Each companion property first asks a user hook (UserGetFormattedValue, UserGetLabelDsc,
' UserCodeCheckVisibility) and falls back to a built-in default only when that hook does not
' supply a result.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class HireViewModel













































    ''' <summary>
    ''' The VSEditor attribute ties this property to the DeliveryAmt column of tblHire.
    ''' </summary>
    <VSEditor("tblHire", "DeliveryAmt")>
    Public ReadOnly Property TransferedFrom_DeliveryAmt As Decimal
        Get
            If Global.Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim lkVM As LKHireViewModel = TransferedFrom_HireLK
                ' Returning Nothing from a Decimal property yields 0, so a hire with no transfer
                ' source reports a delivery amount of 0 rather than failing.
                If lkVM Is Nothing Then
                    Return Nothing
                Else
                    Return TransferedFrom_HireLK.DeliveryAmt
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_DeliveryAmt_Formatted As String
        Get
            Dim resultString As String = ""
            ' When the hook returns False, the value is formatted as currency for the current
            ' culture, so a missing source hire (value 0) shows as zero currency.
            If Not UserGetFormattedValue("TransferedFrom_DeliveryAmt", resultString) Then
                resultString = String.Format("{0:c}", TransferedFrom_DeliveryAmt)
            End If
            Return resultString
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_DeliveryAmt_Label As String
        Get
            ' Label DeliveryAmt
            Dim lblDsc As String = ""
            ' Without a user label, the text is looked up by the key DeliveryAmt, with "Delivery
            ' Amt" as the fallback wording.
            If Not UserGetLabelDsc("TransferedFrom_DeliveryAmt", lblDsc) Then
                lblDsc = XperiosLanguage.GetLanguageString("DeliveryAmt", "Delivery Amt")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_DeliveryAmt_Visible As Boolean
        Get
            ' A Hidden or Visible result from the hook decides outright, Auto defers to the view
            ' mode, and any other result hides the field.
            Select Case UserCodeCheckVisibility("TransferedFrom_DeliveryAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    With Me
                        Select Case .ViewMode
                            ' Comparing a Decimal to Nothing tests for 0, so in ReadWrite mode a
                            ' zero amount is hidden, for example when no source hire is linked.
                            Case TortenixCoreEnums.ViewModeEnum.ReadWrite
                                ' ReadWrite Mode
                                ' If Value Empty / Nothing hide it
                                If TransferedFrom_DeliveryAmt = Nothing Then
                                    Return False
                                Else
                                    Return True
                                End If
                            ' Outside ReadWrite mode the field is shown even when the amount is 0.
                            Case Else
                                Return True
                        End Select
                    End With
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as the delivery amount, bound to the DeliveryVATValue column of tblHire.
    ''' </summary>
    <VSEditor("tblHire", "DeliveryVATValue")>
    Public ReadOnly Property TransferedFrom_DeliveryVATValue As Decimal
        Get
            If Global.Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim lkVM As LKHireViewModel = TransferedFrom_HireLK
                ' A missing source hire gives 0 here too, which later hides the field in ReadWrite
                ' mode.
                If lkVM Is Nothing Then
                    Return Nothing
                Else
                    Return TransferedFrom_HireLK.DeliveryVATValue
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_DeliveryVATValue_Formatted As String
        Get
            Dim resultString As String = ""
            If Not UserGetFormattedValue("TransferedFrom_DeliveryVATValue", resultString) Then
                ' The currency format applies to the VAT value as well, so a VAT of 12.5 shows as
                ' 12.50 in the culture's currency style.
                resultString = String.Format("{0:c}", TransferedFrom_DeliveryVATValue)
            End If
            Return resultString
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_DeliveryVATValue_Label As String
        Get
            ' Label DeliveryVATValue
            Dim lblDsc As String = ""
            If Not UserGetLabelDsc("TransferedFrom_DeliveryVATValue", lblDsc) Then
                ' The fallback label keeps the "VATValue" spacing from the default text given
                ' here.
                lblDsc = XperiosLanguage.GetLanguageString("DeliveryVATValue", "Delivery VATValue")
            End If
            Return lblDsc
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_DeliveryVATValue_Visible As Boolean
        Get
            ' Visibility follows the same hook-first rules as the delivery amount, keyed on the
            ' TransferedFrom_DeliveryVATValue name.
            Select Case UserCodeCheckVisibility("TransferedFrom_DeliveryVATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    With Me
                        Select Case .ViewMode
                            Case TortenixCoreEnums.ViewModeEnum.ReadWrite
                                ' ReadWrite Mode
                                ' If Value Empty / Nothing hide it
                                If TransferedFrom_DeliveryVATValue = Nothing Then
                                    Return False
                                Else
                                    Return True
                                End If
                            Case Else
                                Return True
                        End Select
                    End With
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Bound to the DepositAmt column of tblHire and read from the same linked source hire.
    ''' </summary>
    <VSEditor("tblHire", "DepositAmt")>
    Public ReadOnly Property TransferedFrom_DepositAmt As Decimal
        Get
            If Global.Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim lkVM As LKHireViewModel = TransferedFrom_HireLK
                If lkVM Is Nothing Then
                    ' A hire with no transfer source reports a deposit of 0.
                    Return Nothing
                Else
                    Return TransferedFrom_HireLK.DepositAmt
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TransferedFrom_DepositAmt_Formatted As String
        Get
            Dim resultString As String = ""
            ' The deposit is formatted as currency unless the user hook supplies its own text for
            ' TransferedFrom_DepositAmt.
            If Not UserGetFormattedValue("TransferedFrom_DepositAmt", resultString) Then
                resultString = String.Format("{0:c}", TransferedFrom_DepositAmt)
            End If
            Return resultString
        End Get
    End Property

End Class
