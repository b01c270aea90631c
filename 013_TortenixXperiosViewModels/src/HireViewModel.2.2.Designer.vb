Option Strict Off
Option Explicit On

Imports Tortenix.Xperios.Core

Partial Public Class HireViewModel
    Inherits PupilActivityViewModel

#Region "      Leave Request"
    Public ReadOnly Property TransferedFrom_LeaveRequestDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_LeaveRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModelMode.edit Then
                        Return If(Me.TransferedFrom_LeaveRequestDate Is Nothing, False, True)
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "      Leave Request Info"
    <VSEditor("tblHire", "LeaveRequestInfo", MaxLength:=1000)>
    Public ReadOnly Property TransferedFrom_LeaveRequestInfo() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LeaveRequestInfo Value)"
            End If
            Return TransferedFrom_HireLK?.LeaveRequestInfo
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_LeaveRequestInfo_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("TransferedFrom_LeaveRequestInfo", label) Then
                label = XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_LeaveRequestInfo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_LeaveRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModelMode.edit Then
                        Return If(Me.TransferedFrom_LeaveRequestInfo = "", False, True)
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "      Leave Reason Info"
    <VSEditor("tblHire", "LeaveReasonInfo", MaxLength:=1000)>
    Public ReadOnly Property TransferedFrom_LeaveReasonInfo() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LeaveReasonInfo Value)"
            End If
            Return TransferedFrom_HireLK?.LeaveReasonInfo
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_LeaveReasonInfo_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("TransferedFrom_LeaveReasonInfo", label) Then
                label = XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_LeaveReasonInfo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_LeaveReasonInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModelMode.edit Then
                        Return If(Me.TransferedFrom_LeaveReasonInfo = "", False, True)
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "      Activity Rate"
    <VSEditor("tblHire", "ActivityRate")>
    Public ReadOnly Property TransferedFrom_ActivityRate() As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return TransferedFrom_HireLK?.ActivityRate
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_ActivityRate_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("TransferedFrom_ActivityRate", label) Then
                label = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_ActivityRate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModelMode.edit Then
                        Return If(Me.TransferedFrom_ActivityRate Is Nothing, False, True)
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "      VAT Code"
    <VSEditor("tblHire", "VATCode")>
    Public ReadOnly Property TransferedFrom_VATCode() As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return TransferedFrom_HireLK?.VATCode
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_VATCode_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("TransferedFrom_VATCode", label) Then
                label = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_VATCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModelMode.edit Then
                        Return If(Me.TransferedFrom_VATCode Is Nothing, False, True)
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "      VAT Rate"
    <VSEditor("tblHire", "VATRate")>
    Public ReadOnly Property TransferedFrom_VATRate() As single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return TransferedFrom_HireLK?.VATRate
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_VATRate_Formatted() As String
        Get
            Dim value As String = ""
            If Not UserGetFormattedValue("TransferedFrom_VATRate", value) Then
                value = $"{Me.TransferedFrom_VATRate}"
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_VATRate_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("TransferedFrom_VATRate", label) Then
                label = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_VATRate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModelMode.edit Then
                        Return If(Me.TransferedFrom_VATRate = 0, False, True)
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "      Fee"
    <VSEditor("tblHire", "Fee")>
    Public ReadOnly Property TransferedFrom_Fee() As decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return TransferedFrom_HireLK?.Fee
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Fee_Formatted() As String
        Get
            Dim value As String = ""
            If Not UserGetFormattedValue("TransferedFrom_Fee", value) Then
                value = $"{Me.TransferedFrom_Fee:c}"
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Fee_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("TransferedFrom_Fee", label) Then
                label = XperiosLanguage.GetLanguageString("Fee", "Fee")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Fee_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Fee")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModelMode.edit Then
                        Return If(Me.TransferedFrom_Fee = 0, False, True)
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "      Remission"
    <VSEditor("tblHire", "Remission")>
    Public ReadOnly Property TransferedFrom_Remission() As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return TransferedFrom_HireLK?.Remission
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Remission_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("TransferedFrom_Remission", label) Then
                label = XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Remission_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Remission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModelMode.edit Then
                        Return If(Me.TransferedFrom_Remission Is Nothing, False, True)
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "      RemissionAmt"
    <VSEditor("tblHire", "RemissionAmt")>
    Public ReadOnly Property TransferedFrom_RemissionAmt() As decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return TransferedFrom_HireLK?.RemissionAmt
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_RemissionAmt_Formatted() As String
        Get
            Dim value As String = ""
            If Not UserGetFormattedValue("TransferedFrom_RemissionAmt", value) Then
                value = $"{Me.TransferedFrom_RemissionAmt:c}"
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_RemissionAmt_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("TransferedFrom_RemissionAmt", label) Then
                label = XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_RemissionAmt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_RemissionAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModelMode.edit Then
                        Return If(Me.TransferedFrom_RemissionAmt = 0, False, True)
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "      Bursary1"
    <VSEditor("tblHire", "Bursary1")>
    Public ReadOnly Property TransferedFrom_Bursary1() As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return TransferedFrom_HireLK?.Bursary1
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Bursary1_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("TransferedFrom_Bursary1", label) Then
                label = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Bursary1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModelMode.edit Then
                        Return If(Me.TransferedFrom_Bursary1 Is Nothing, False, True)
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "      Bursary2"
    <VSEditor("tblHire", "Bursary2")>
    Public ReadOnly Property TransferedFrom_Bursary2() As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return TransferedFrom_HireLK?.Bursary2
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Bursary2_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("TransferedFrom_Bursary2", label) Then
                label = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Bursary2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModelMode.edit Then
                        Return If(Me.TransferedFrom_Bursary2 Is Nothing, False, True)
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "      Bursary1Amt"
    <VSEditor("tblHire", "Bursary1Amt")>
    Public ReadOnly Property TransferedFrom_Bursary1Amt() As decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return TransferedFrom_HireLK?.Bursary1Amt
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Bursary1Amt_Formatted() As String
        Get
            Dim value As String = ""
            If Not UserGetFormattedValue("TransferedFrom_Bursary1Amt", value) Then
                value = $"{Me.TransferedFrom_Bursary1Amt:c}"
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Bursary1Amt_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("TransferedFrom_Bursary1Amt", label) Then
                label = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Bursary1Amt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModelMode.edit Then
                        Return If(Me.TransferedFrom_Bursary1Amt = 0, False, True)
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "      Bursary2Amt"
    <VSEditor("tblHire", "Bursary2Amt")>
    Public ReadOnly Property TransferedFrom_Bursary2Amt() As decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return TransferedFrom_HireLK?.Bursary2Amt
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Bursary2Amt_Formatted() As String
        Get
            Dim value As String = ""
            If Not UserGetFormattedValue("TransferedFrom_Bursary2Amt", value) Then
                value = $"{Me.TransferedFrom_Bursary2Amt:c}"
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Bursary2Amt_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("TransferedFrom_Bursary2Amt", label) Then
                label = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Bursary2Amt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModelMode.edit Then
                        Return If(Me.TransferedFrom_Bursary2Amt = 0, False, True)
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "      Subsidy"
    <VSEditor("tblHire", "Subsidy")>
    Public ReadOnly Property TransferedFrom_Subsidy() As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return TransferedFrom_HireLK?.Subsidy
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Subsidy_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("TransferedFrom_Subsidy", label) Then
                label = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Subsidy_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Subsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModelMode.edit Then
                        Return If(Me.TransferedFrom_Subsidy Is Nothing, False, True)
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "      SubsidyAmt"
    <VSEditor("tblHire", "SubsidyAmt")>
    Public ReadOnly Property TransferedFrom_SubsidyAmt() As decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return TransferedFrom_HireLK?.SubsidyAmt
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_SubsidyAmt_Formatted() As String
        Get
            Dim value As String = ""
            If Not UserGetFormattedValue("TransferedFrom_SubsidyAmt", value) Then
                value = $"{Me.TransferedFrom_SubsidyAmt:c}"
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_SubsidyAmt_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("TransferedFrom_SubsidyAmt", label) Then
                label = XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_SubsidyAmt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_SubsidyAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModelMode.edit Then
                        Return If(Me.TransferedFrom_SubsidyAmt = 0, False, True)
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "      DiscountDsc"
    <VSEditor("tblHire", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property TransferedFrom_DiscountDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DiscountDsc Value)"
            End If
            Return TransferedFrom_HireLK?.DiscountDsc
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_DiscountDsc_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("TransferedFrom_DiscountDsc", label) Then
                label = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_DiscountDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_DiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModelMode.edit Then
                        Return If(Me.TransferedFrom_DiscountDsc = "", False, True)
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "      Discount"
    <VSEditor("tblHire", "Discount")>
    Public ReadOnly Property TransferedFrom_Discount() As decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return TransferedFrom_HireLK?.Discount
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Discount_Formatted() As String
        Get
            Dim value As String = ""
            If Not UserGetFormattedValue("TransferedFrom_Discount", value) Then
                value = $"{Me.TransferedFrom_Discount:c}"
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Discount_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("TransferedFrom_Discount", label) Then
                label = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Discount_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModelMode.edit Then
                        Return If(Me.TransferedFrom_Discount = 0, False, True)
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "      SiblingDiscountType"
    <VSEditor("tblHire", "SiblingDiscountType", MaxLength:=1)>
    Public ReadOnly Property TransferedFrom_SiblingDiscountType() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(SiblingDiscountType Value)"
            End If
            Return TransferedFrom_HireLK?.SiblingDiscountType
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_SiblingDiscountType_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("TransferedFrom_SiblingDiscountType", label) Then
                label = XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_SiblingDiscountType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_SiblingDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModelMode.edit Then
                        Return If(Me.TransferedFrom_SiblingDiscountType = "", False, True)
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#Region "      SiblingDiscountValue"
    <VSEditor("tblHire", "SiblingDiscountValue")>
    Public ReadOnly Property TransferedFrom_SiblingDiscountValue() As single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return TransferedFrom_HireLK?.SiblingDiscountValue
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_SiblingDiscountValue_Formatted() As String
        Get
            Dim value As String = ""
            If Not UserGetFormattedValue("TransferedFrom_SiblingDiscountValue", value) Then
                value = $"{Me.TransferedFrom_SiblingDiscountValue}"
            End If
            Return value
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_SiblingDiscountValue_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("TransferedFrom_SiblingDiscountValue", label) Then
                label = XperiosLanguage.GetLanguageString("SiblingDiscountValue", "Sibling Discount Value")
            End If
            Return label
        End Get
    End Property
#End Region

End Class
