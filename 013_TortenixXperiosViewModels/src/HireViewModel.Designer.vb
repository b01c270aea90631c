Imports Tortenix.Xperios.Core

Partial Public Class HireViewModel
    Inherits PupilActivityViewModel


    Public ReadOnly Property Term3InvoiceLineID_SourceType_Manual_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_Manual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property Term3InvoiceLineID_SourceType_TuitionCharge_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_TuitionCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property Term3InvoiceLineID_SourceType_Audition_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_Audition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property Term3InvoiceLineID_SourceType_EventCharge_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_EventCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property Term3InvoiceLineID_SourceType_StudyCharge_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_StudyCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property Term3InvoiceLineID_SourceType_ExamSessionCharge_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_ExamSessionCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property Term3InvoiceLineID_SourceType_GroupMembershipExtra_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_GroupMembershipExtra")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property Term3InvoiceLineID_SourceType_EventExtra_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_EventExtra")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property Term3InvoiceLineID_SourceType_ExamSessionAccompanist_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_ExamSessionAccompanist")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property Term3InvoiceLineID_SourceType_DeliveryCharge_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_DeliveryCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property Term3InvoiceLineID_SourceType_GroupMembership_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_GroupMembership")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property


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


    Public ReadOnly Property Term3InvoiceLineID_SourceType_HireCharge_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_HireCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property Term3InvoiceLineID_SourceType_SchoolContract_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_SchoolContract")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property Term3InvoiceLineID_SourceType_TuitionSubsidy_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_TuitionSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property Term3InvoiceLineID_SourceType_HireSubsidy_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_HireSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property


#Region " Term3InvoiceLine Property "
    ''' <summary>
    '''  Exposes the ID_SourceID in DLInvoiceLine in relation to Term3InvoiceLine design thread.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SourceID")>
    Public ReadOnly Property Term3InvoiceLineID_SourceID() As System.Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Term3InvoiceLineID_DLInvoiceLineLK?.SourceID
            End If
        End Get

    End Property


    ''' <summary>
    ''' Returns the label Source ID for SourceID
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>Source ID</returns>
    ''' <remarks>This label is based on system labelling</remarks>
    Public ReadOnly Property Term3InvoiceLineID_SourceID_Label() As String
        Get
            Dim strVal As String = ""
            If Not UserGetLabelDsc("Term3InvoiceLineID_SourceID", strVal) Then
                strVal = Tortenix.Xperios.Utilities.XperiosLanguage.GetLanguageString("SourceID", "Source ID")
            End If
            Return strVal
        End Get
    End Property


    ''' <summary>
    ''' If View Mode Is Insert/New Record Then Hide If It Has No Value,Otherwise Show.
    ''' If View Mode Is Not Insert/New Record Then Show
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_SourceID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Tortenix.Xperios.Core.Enums.Classes.ViewModelViewModeEnum.insert
                            If Not Me.Term3InvoiceLineID_SourceID.HasValue Then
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


#Region " Term3InvoiceLine Property "
    ''' <summary>
    '''  Exposes the ID_ActivityRate in DLInvoiceLine in relation to Term3InvoiceLine design thread.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "ActivityRate")>
    Public ReadOnly Property Term3InvoiceLineID_ActivityRate() As System.Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Term3InvoiceLineID_DLInvoiceLineLK?.ActivityRate
            End If
        End Get

    End Property


    ''' <summary>
    ''' Returns the label Activity Rate for ActivityRate
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>Activity Rate</returns>
    ''' <remarks>This label is based on system labelling</remarks>
    Public ReadOnly Property Term3InvoiceLineID_ActivityRate_Label() As String
        Get
            Dim strVal As String = ""
            If Not UserGetLabelDsc("Term3InvoiceLineID_ActivityRate", strVal) Then
                strVal = Tortenix.Xperios.Utilities.XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return strVal
        End Get
    End Property


    ''' <summary>
    ''' If View Mode Is Insert/New Record Then Hide If It Has No Value,Otherwise Show.
    ''' If View Mode Is Not Insert/New Record Then Show
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_ActivityRate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Tortenix.Xperios.Core.Enums.Classes.ViewModelViewModeEnum.insert
                            If Not Me.Term3InvoiceLineID_ActivityRate.HasValue Then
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


#Region " Term3InvoiceLine Property "
    ''' <summary>
    '''  Exposes the ID_PupilID in DLInvoiceLine in relation to Term3InvoiceLine design thread.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "PupilID")>
    Public ReadOnly Property Term3InvoiceLineID_PupilID() As System.Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Term3InvoiceLineID_DLInvoiceLineLK?.PupilID
            End If
        End Get

    End Property


    ''' <summary>
    ''' Returns the label Pupil ID for PupilID
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>Pupil ID</returns>
    ''' <remarks>This label is based on system labelling</remarks>
    Public ReadOnly Property Term3InvoiceLineID_PupilID_Label() As String
        Get
            Dim strVal As String = ""
            If Not UserGetLabelDsc("Term3InvoiceLineID_PupilID", strVal) Then
                strVal = Tortenix.Xperios.Utilities.XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return strVal
        End Get
    End Property


    ''' <summary>
    ''' If View Mode Is Insert/New Record Then Hide If It Has No Value,Otherwise Show.
    ''' If View Mode Is Not Insert/New Record Then Show
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_PupilID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Tortenix.Xperios.Core.Enums.Classes.ViewModelViewModeEnum.insert
                            If Not Me.Term3InvoiceLineID_PupilID.HasValue Then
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


#Region " Term3InvoiceLine Property "
    ''' <summary>
    '''  Displays the ID_Reference in DLInvoiceLine in relation to Term3InvoiceLine design thread.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Reference", MaxLength:=100)>
    Public ReadOnly Property Term3InvoiceLineID_Reference() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Reference Value)"
            Else
                Return Term3InvoiceLineID_DLInvoiceLineLK?.Reference
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the label Reference for Reference
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>Reference</returns>
    ''' <remarks>This label is based on system labelling</remarks>
    Public ReadOnly Property Term3InvoiceLineID_Reference_Label() As String
        Get
            Dim strVal As String = ""
            If Not UserGetLabelDsc("Term3InvoiceLineID_Reference", strVal) Then
                strVal = Tortenix.Xperios.Utilities.XperiosLanguage.GetLanguageString("Reference", "Reference")
            End If
            Return strVal
        End Get
    End Property

    ''' <summary>
    ''' If View Mode Is Insert/New Record Then Hide If It Has No Value,Otherwise Show.
    ''' If View Mode Is Not Insert/New Record Then Show
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_Reference_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_Reference")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Tortenix.Xperios.Core.Enums.Classes.ViewModelViewModeEnum.insert
                            If Me.Term3InvoiceLineID_Reference = "" Then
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
                strVal = Tortenix.Xperios.Utilities.XperiosLanguage.GetLanguageString("CalculationDsc", "Calculation")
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
                        Case Tortenix.Xperios.Core.Enums.Classes.ViewModelViewModeEnum.insert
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
    Public Async Function EnsureTerm4InvoiceLineID_DLInvoiceLineLKLoadedAsync() As Task

    End Function
#End Region


#Region " Term4InvoiceLine Property "
    ''' <summary>
    '''  Exposes the ID_TransID in DLInvoiceLine in relation to Term4InvoiceLine design thread.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "TransID")>
    Public ReadOnly Property Term4InvoiceLineID_TransID() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Term4InvoiceLineID_DLInvoiceLineLK?.TransID
            End If
        End Get

    End Property


    ''' <summary>
    ''' Returns the label Trans ID for TransID
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>Trans ID</returns>
    ''' <remarks>This label is based on system labelling</remarks>
    Public ReadOnly Property Term4InvoiceLineID_TransID_Label() As String
        Get
            Dim strVal As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_TransID", strVal) Then
                strVal = Tortenix.Xperios.Utilities.XperiosLanguage.GetLanguageString("TransID", "Trans ID")
            End If
            Return strVal
        End Get
    End Property


    Public ReadOnly Property Term4InvoiceLineID_TransID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_TransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region


#Region " Term4InvoiceLine Property "
    ''' <summary>
    '''  Exposes the ID_TransLineNo in DLInvoiceLine in relation to Term4InvoiceLine design thread.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "TransLineNo")>
    Public ReadOnly Property Term4InvoiceLineID_TransLineNo() As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return Term4InvoiceLineID_DLInvoiceLineLK?.TransLineNo
            End If
        End Get

    End Property


    ''' <summary>
    ''' Returns the label Trans Line No for TransLineNo
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>Trans Line No</returns>
    ''' <remarks>This label is based on system labelling</remarks>
    Public ReadOnly Property Term4InvoiceLineID_TransLineNo_Label() As String
        Get
            Dim strVal As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_TransLineNo", strVal) Then
                strVal = Tortenix.Xperios.Utilities.XperiosLanguage.GetLanguageString("TransLineNo", "Trans Line No")
            End If
            Return strVal
        End Get
    End Property


    ''' <summary>
    ''' If View Mode Is Insert/New Record Then Hide If It Has No Value,Otherwise Show.
    ''' If View Mode Is Not Insert/New Record Then Show
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_TransLineNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_TransLineNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Tortenix.Xperios.Core.Enums.Classes.ViewModelViewModeEnum.insert
                            If Me.Term4InvoiceLineID_TransLineNo = 0 Then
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


#Region " Term4InvoiceLine Property "
    ''' <summary>
    '''  Exposes the ID_VATCode in DLInvoiceLine in relation to Term4InvoiceLine design thread.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATCode")>
    Public ReadOnly Property Term4InvoiceLineID_VATCode() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Term4InvoiceLineID_DLInvoiceLineLK?.VATCode
            End If
        End Get

    End Property


    ''' <summary>
    ''' Returns the label VATCode for VATCode
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>VATCode</returns>
    ''' <remarks>This label is based on system labelling</remarks>
    Public ReadOnly Property Term4InvoiceLineID_VATCode_Label() As String
        Get
            Dim strVal As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_VATCode", strVal) Then
                strVal = Tortenix.Xperios.Utilities.XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return strVal
        End Get
    End Property


    Public ReadOnly Property Term4InvoiceLineID_VATCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region


#Region " Term4InvoiceLine Property "
    ''' <summary>
    '''  Exposes the ID_VATRate in DLInvoiceLine in relation to Term4InvoiceLine design thread.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATRate")>
    Public ReadOnly Property Term4InvoiceLineID_VATRate() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return Term4InvoiceLineID_DLInvoiceLineLK?.VATRate
            End If
        End Get

    End Property


    ''' <summary>
    ''' Returns the formatted value for VATRate as String
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>formatted value of VATRate</returns>
    ''' <remarks>This formatted value is based on UserCode/System coding.</remarks>
    Public ReadOnly Property Term4InvoiceLineID_VATRate_Formatted() As String
        Get
            Dim strVal As String = ""
            If Not UserGetFormattedValue("Term4InvoiceLineID_VATRate", strVal) Then
                strVal = String.Format("{0}", Term4InvoiceLineID_VATRate)
            End If
            Return strVal
        End Get
    End Property


    ''' <summary>
    ''' Returns the label VATRate for VATRate
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>VATRate</returns>
    ''' <remarks>This label is based on system labelling</remarks>
    Public ReadOnly Property Term4InvoiceLineID_VATRate_Label() As String
        Get
            Dim strVal As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_VATRate", strVal) Then
                strVal = Tortenix.Xperios.Utilities.XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If
            Return strVal
        End Get
    End Property


    ''' <summary>
    ''' If View Mode Is Insert/New Record Then Hide If It Has No Value,Otherwise Show.
    ''' If View Mode Is Not Insert/New Record Then Show
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_VATRate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Tortenix.Xperios.Core.Enums.Classes.ViewModelViewModeEnum.insert
                            If Me.Term4InvoiceLineID_VATRate = 0 Then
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


#Region " Term4InvoiceLine Property "
    ''' <summary>
    '''  Exposes the ID_Cost in DLInvoiceLine in relation to Term4InvoiceLine design thread.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Cost")>
    Public ReadOnly Property Term4InvoiceLineID_Cost() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return Term4InvoiceLineID_DLInvoiceLineLK?.Cost
            End If
        End Get

    End Property


    ''' <summary>
    ''' Returns the formatted value for Cost as String
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>formatted value of Cost</returns>
    ''' <remarks>This formatted value is based on UserCode/System coding.</remarks>
    Public ReadOnly Property Term4InvoiceLineID_Cost_Formatted() As String
        Get
            Dim strVal As String = ""
            If Not UserGetFormattedValue("Term4InvoiceLineID_Cost", strVal) Then
                strVal = String.Format("{0:c}", Term4InvoiceLineID_Cost)
            End If
            Return strVal
        End Get
    End Property


    ''' <summary>
    ''' Returns the label Cost for Cost
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>Cost</returns>
    ''' <remarks>This label is based on system labelling</remarks>
    Public ReadOnly Property Term4InvoiceLineID_Cost_Label() As String
        Get
            Dim strVal As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_Cost", strVal) Then
                strVal = Tortenix.Xperios.Utilities.XperiosLanguage.GetLanguageString("Cost", "Cost")
            End If
            Return strVal
        End Get
    End Property


    ''' <summary>
    ''' If View Mode Is Insert/New Record Then Hide If It Has No Value,Otherwise Show.
    ''' If View Mode Is Not Insert/New Record Then Show
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Cost_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Tortenix.Xperios.Core.Enums.Classes.ViewModelViewModeEnum.insert
                            If Me.Term4InvoiceLineID_Cost = 0 Then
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


#Region " Term4InvoiceLine Property "
    ''' <summary>
    '''  Exposes the ID_Subsidy in DLInvoiceLine in relation to Term4InvoiceLine design thread.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Subsidy")>
    Public ReadOnly Property Term4InvoiceLineID_Subsidy() As System.Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Term4InvoiceLineID_DLInvoiceLineLK?.Subsidy
            End If
        End Get
    End Property


    ''' <summary>
    ''' Returns the label Subsidy for Subsidy
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>Subsidy</returns>
    ''' <remarks>This label is based on system labelling</remarks>
    Public ReadOnly Property Term4InvoiceLineID_Subsidy_Label() As String
        Get
            Dim strVal As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_Subsidy", strVal) Then
                strVal = Tortenix.Xperios.Utilities.XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If
            Return strVal
        End Get
    End Property


    ''' <summary>
    ''' If View Mode Is Insert/New Record Then Hide If It Has No Value,Otherwise Show.
    ''' If View Mode Is Not Insert/New Record Then Show
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Subsidy_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_Subsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Tortenix.Xperios.Core.Enums.Classes.ViewModelViewModeEnum.insert
                            If Not Me.Term4InvoiceLineID_Subsidy.HasValue Then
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


#Region " Term4InvoiceLine Property "
    ''' <summary>
    '''  Exposes the ID_SubsidyAmt in DLInvoiceLine in relation to Term4InvoiceLine design thread.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SubsidyAmt")>
    Public ReadOnly Property Term4InvoiceLineID_SubsidyAmt() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return Term4InvoiceLineID_DLInvoiceLineLK?.SubsidyAmt
            End If
        End Get

    End Property


    ''' <summary>
    ''' Returns the formatted value for SubsidyAmt as String
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>formatted value of SubsidyAmt</returns>
    ''' <remarks>This formatted value is based on UserCode/System coding.</remarks>
    Public ReadOnly Property Term4InvoiceLineID_SubsidyAmt_Formatted() As String
        Get
            Dim strVal As String = ""
            If Not UserGetFormattedValue("Term4InvoiceLineID_SubsidyAmt", strVal) Then
                strVal = String.Format("{0:c}", Term4InvoiceLineID_SubsidyAmt)
            End If
            Return strVal
        End Get
    End Property


    ''' <summary>
    ''' Returns the label Subsidy Amt for SubsidyAmt
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>Subsidy Amt</returns>
    ''' <remarks>This label is based on system labelling</remarks>
    Public ReadOnly Property Term4InvoiceLineID_SubsidyAmt_Label() As String
        Get
            Dim strVal As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_SubsidyAmt", strVal) Then
                strVal = Tortenix.Xperios.Utilities.XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
            End If
            Return strVal
        End Get
    End Property


    ''' <summary>
    ''' If View Mode Is Insert/New Record Then Hide If It Has No Value,Otherwise Show.
    ''' If View Mode Is Not Insert/New Record Then Show
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SubsidyAmt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SubsidyAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Tortenix.Xperios.Core.Enums.Classes.ViewModelViewModeEnum.insert
                            If Me.Term4InvoiceLineID_SubsidyAmt = 0 Then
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


#Region " Term4InvoiceLine Property "
    ''' <summary>
    '''  Exposes the ID_SubsidyTransLineID in DLInvoiceLine in relation to Term4InvoiceLine design thread.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SubsidyTransLineID")>
    Public ReadOnly Property Term4InvoiceLineID_SubsidyTransLineID() As System.Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Term4InvoiceLineID_DLInvoiceLineLK?.SubsidyTransLineID
            End If
        End Get

    End Property


#End Region


End Class
