Imports Tortenix.Xperios.Core

Partial Public Class HireViewModel
























    Public ReadOnly Property Term3InvoiceLineID_SourceType_ExamCertificateCost_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_ExamCertificateCost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property Term3InvoiceLineID_SourceType_ResourcePurchase_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_ResourcePurchase")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property










#Region " Term3InvoiceLine Property "




#End Region


#Region " Term3InvoiceLine Property "




#End Region


#Region " Term3InvoiceLine Property "




#End Region


#Region " Term3InvoiceLine Property "




#End Region


#Region " Term3InvoiceLine Property "
    ''' <summary>
    '''  Displays the ID_CalculationDsc in DLInvoiceLine in relation to Term3InvoiceLine design thread.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "CalculationDsc", MaxLength:=10000)>
    Public ReadOnly Property Term3InvoiceLineID_CalculationDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(CalculationDsc Value)"
            Else
                Return Term3InvoiceLineID_DLInvoiceLineLK?.CalculationDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the label Calculation for CalculationDsc
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>Calculation</returns>
    ''' <remarks>This label is based on system labelling</remarks>
    Public ReadOnly Property Term3InvoiceLineID_CalculationDsc_Label() As String
        Get
            Dim strVal As String = ""
            If Not UserGetLabelDsc("Term3InvoiceLineID_CalculationDsc", strVal) Then
                strVal = XperiosLanguage.GetLanguageString("CalculationDsc", "Calculation")
            End If
            Return strVal
        End Get
    End Property

    ''' <summary>
    ''' If View Mode Is Insert/New Record Then Hide If It Has No Value,Otherwise Show.
    ''' If View Mode Is Not Insert/New Record Then Show
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_CalculationDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_CalculationDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Insert
                            If Me.Term3InvoiceLineID_CalculationDsc = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select

                Case Else : Return False
            End Select
        End Get
    End Property
#End Region


#Region " Term4InvoiceLine Load Alias  "
#End Region


#Region " Term4InvoiceLine Property "




#End Region


#Region " Term4InvoiceLine Property "




#End Region


#Region " Term4InvoiceLine Property "




#End Region


#Region " Term4InvoiceLine Property "






#End Region


#Region " Term4InvoiceLine Property "






#End Region


#Region " Term4InvoiceLine Property "




#End Region


#Region " Term4InvoiceLine Property "






#End Region


#Region " Term4InvoiceLine Property "


#End Region


End Class
