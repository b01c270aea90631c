' Exposes the Term5 invoice line lookup to the view as bindable properties: a value, a label and
' visibility flags. Each visibility flag first asks UserCodeCheckVisibility with a string key.
' Hide gives False and Show gives True. Only Notspecified falls through to a default. The value is
' read from m_Term5InvoiceLineID_DLInvoiceLineLK, and the calculation flag reads that value back.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Partial Public Class HireViewModel



#Region "Field methods for LK: tblDLInvoiceLine, Term: Term5InvoiceLineID"





























    ''' <summary>
    ''' Visible unless user code answers Hide. Notspecified defaults to shown, and any result
    ''' outside the three named cases hides the field.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_ExamCertificateCost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_ExamCertificateCost")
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
    ''' The key passed to UserCodeCheckVisibility is this property's name without the trailing
    ''' _Visible, the same pattern as the certificate cost flag above.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_ResourcePurchase_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_ResourcePurchase")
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
    ''' MaxLength is an editor hint here. The getter returns the stored text as it is.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "CalculationDsc", MaxLength:=10000)>
    Public ReadOnly Property Term5InvoiceLineID_CalculationDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The placeholder is non-empty, so the field shows in the designer.
                Return "(CalculationDsc Value)"
            End If

            ' The ?. operator yields Nothing when no invoice line lookup is loaded, so the getter
            ' does not throw. The visibility check below then treats that Nothing as empty.
            Return m_Term5InvoiceLineID_DLInvoiceLineLK?.CalculationDsc
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_CalculationDsc_Label As String
        Get
            Dim ReturnValue As String = ""
            ' When UserGetLabelDsc returns True, ReturnValue is returned as it stands after the
            ' call. Otherwise it is replaced by the language string for key CalculationDsc, with
            ' "Calculation" as the second argument.
            If Not UserGetLabelDsc("Term5InvoiceLineID_CalculationDsc", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("CalculationDsc", "Calculation")
            End If
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property Term5InvoiceLineID_CalculationDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_CalculationDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' View mode matters only when user code makes no decision. For example, if
                    ' user code answers Show, an empty description still gives True.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create, TortenixCoreEnums.ViewModeEnum.Edit, TortenixCoreEnums.ViewModeEnum.View

                            ' A calculation description that is Nothing or empty hides the field
                            ' in Create, Edit and Read. Any other view mode shows it.
                            If Term5InvoiceLineID_CalculationDsc = "" Then Return False
                            Return True

                        Case Else
                            Return True
                    End Select
                ' Any visibility result other than Hide, Show or Notspecified hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


#Region "Field methods for LK: tblDLInvoiceLine, Term: Term6InvoiceLineID"




#End Region


End Class
