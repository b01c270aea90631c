Option Explicit On
Option Strict On


Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.ComponentModel

Partial Public Class HireViewModel
    Inherits PupilActivityViewModel

''''' Common fields for LeaveRequestInfo
    Public ReadOnly Property TransferedFrom_LeaveRequestInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_LeaveRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.ShowAll
                            If TransferedFrom_LeaveRequestInfo = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

''''' Common fields for LeaveReasonInfo
    <VSEditor("tblHire", "LeaveReasonInfo", MaxLength:=1000)>
    Public ReadOnly Property TransferedFrom_LeaveReasonInfo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LeaveReasonInfo Value)"
            Return TransferedFrom_HireLK?.LeaveReasonInfo
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_LeaveReasonInfo_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("TransferedFrom_LeaveReasonInfo", result) Then Return result
            Return XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_LeaveReasonInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_LeaveReasonInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.ShowAll
                            If TransferedFrom_LeaveReasonInfo = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

''''' Common fields for ActivityRate
    <VSEditor("tblHire", "ActivityRate")>
    Public ReadOnly Property TransferedFrom_ActivityRate As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return TransferedFrom_HireLK?.ActivityRate
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_ActivityRate_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("TransferedFrom_ActivityRate", result) Then Return result
            Return XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_ActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.ShowAll
                            If TransferedFrom_ActivityRate Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

''''' Common fields for Remission
    <VSEditor("tblHire", "Remission")>
    Public ReadOnly Property TransferedFrom_Remission As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return TransferedFrom_HireLK?.Remission
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Remission_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("TransferedFrom_Remission", result) Then Return result
            Return XperiosLanguage.GetLanguageString("Remission", "Remission")
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Remission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Remission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.ShowAll
                            If TransferedFrom_Remission Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

''''' Common fields for Bursary1
    <VSEditor("tblHire", "Bursary1")>
    Public ReadOnly Property TransferedFrom_Bursary1 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return TransferedFrom_HireLK?.Bursary1
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Bursary1_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("TransferedFrom_Bursary1", result) Then Return result
            Return XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Bursary1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.ShowAll
                            If TransferedFrom_Bursary1 Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

''''' Common fields for Bursary2
    <VSEditor("tblHire", "Bursary2")>
    Public ReadOnly Property TransferedFrom_Bursary2 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return TransferedFrom_HireLK?.Bursary2
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Bursary2_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("TransferedFrom_Bursary2", result) Then Return result
            Return XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Bursary2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.ShowAll
                            If TransferedFrom_Bursary2 Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

''''' Common fields for Bursary1Amt
    <VSEditor("tblHire", "Bursary1Amt")>
    Public ReadOnly Property TransferedFrom_Bursary1Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return If(TransferedFrom_HireLK?.Bursary1Amt, 0D)
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Bursary1Amt_Formatted As String
        Get
            Dim result = ""
            If UserGetFormattedValue("TransferedFrom_Bursary1Amt", result) Then Return result
            Return String.Format("{0:c}", TransferedFrom_Bursary1Amt)
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Bursary1Amt_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("TransferedFrom_Bursary1Amt", result) Then Return result
            Return XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Bursary1Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.ShowAll
                            If TransferedFrom_Bursary1Amt = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

''''' Common fields for Bursary2Amt
    <VSEditor("tblHire", "Bursary2Amt")>
    Public ReadOnly Property TransferedFrom_Bursary2Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return If(TransferedFrom_HireLK?.Bursary2Amt, 0D)
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Bursary2Amt_Formatted As String
        Get
            Dim result = ""
            If UserGetFormattedValue("TransferedFrom_Bursary2Amt", result) Then Return result
            Return String.Format("{0:c}", TransferedFrom_Bursary2Amt)
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Bursary2Amt_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("TransferedFrom_Bursary2Amt", result) Then Return result
            Return XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Bursary2Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.ShowAll
                            If TransferedFrom_Bursary2Amt = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

''''' Common fields for Subsidy
    <VSEditor("tblHire", "Subsidy")>
    Public ReadOnly Property TransferedFrom_Subsidy As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return TransferedFrom_HireLK?.Subsidy
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Subsidy_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("TransferedFrom_Subsidy", result) Then Return result
            Return XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Subsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Subsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.ShowAll
                            If TransferedFrom_Subsidy Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

''''' Common fields for DiscountDsc
    <VSEditor("tblHire", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property TransferedFrom_DiscountDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DiscountDsc Value)"
            Return TransferedFrom_HireLK?.DiscountDsc
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_DiscountDsc_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("TransferedFrom_DiscountDsc", result) Then Return result
            Return XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_DiscountDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_DiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.ShowAll
                            If TransferedFrom_DiscountDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

''''' Common fields for Discount
    <VSEditor("tblHire", "Discount")>
    Public ReadOnly Property TransferedFrom_Discount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return If(TransferedFrom_HireLK?.Discount, 0D)
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Discount_Formatted As String
        Get
            Dim result = ""
            If UserGetFormattedValue("TransferedFrom_Discount", result) Then Return result
            Return String.Format("{0:c}", TransferedFrom_Discount)
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Discount_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("TransferedFrom_Discount", result) Then Return result
            Return XperiosLanguage.GetLanguageString("Discount", "Discount")
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Discount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.ShowAll
                            If TransferedFrom_Discount = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

''''' Common fields for Narrative
    <VSEditor("tblHire", "Narrative", MaxLength:=255)>
    Public ReadOnly Property TransferedFrom_Narrative As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Narrative Value)"
            Return TransferedFrom_HireLK?.Narrative
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Narrative_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("TransferedFrom_Narrative", result) Then Return result
            Return XperiosLanguage.GetLanguageString("Narrative", "Narrative")
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Narrative_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.ShowAll
                            If TransferedFrom_Narrative = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

''''' Common fields for Status
    <VSEditor("tblHire", "Status", MaxLength:=1)>
    Public ReadOnly Property TransferedFrom_Status As String
        Get
            If Bootstrapper.IsDesignMode Then Return "A"
            Return TransferedFrom_HireLK?.Status
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Status_Formatted As String
        Get
            Dim result = ""
            If UserGetFormattedValue("TransferedFrom_Status", result) Then Return result
            Select Case TransferedFrom_Status
                    Case Nothing
                        Return ""
                    Case "A"
                        Return "Active"
                    Case "C"
                        Return "Cancelled Application"
                    Case "D"
                        Return "Offer Declined"
                    Case "E"
                        Return "Evaluating"
                    Case "L"
                        Return "Considering"
                    Case "M"
                        Return "Modification Requested"
                    Case "O"
                        Return "Offered"
                    Case "R"
                        Return "RequestedCancellation"
                    Case "V"
                        Return "Validation Required"
                    Case "W"
                        Return "Waiting List"
                    Case Else
                        Return ""
            End Select
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Status_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("TransferedFrom_Status", result) Then Return result
            Return XperiosLanguage.GetLanguageString("Status", "Status")
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.ShowAll
                            If TransferedFrom_Status = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Status_Active_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Status_Active")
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
    Public ReadOnly Property TransferedFrom_Status_Cancelled_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Status_Cancelled")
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
    Public ReadOnly Property TransferedFrom_Status_OfferDeclined_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Status_OfferDeclined")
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
    Public ReadOnly Property TransferedFrom_Status_Evaluating_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Status_Evaluating")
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
    Public ReadOnly Property TransferedFrom_Status_Considering_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Status_Considering")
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
    Public ReadOnly Property TransferedFrom_Status_ModificationRequested_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Status_ModificationRequested")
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
    Public ReadOnly Property TransferedFrom_Status_Offered_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Status_Offered")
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
    Public ReadOnly Property TransferedFrom_Status_RequestedCancellation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Status_RequestedCancellation")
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
    Public ReadOnly Property TransferedFrom_Status_ValidationRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Status_ValidationRequired")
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
    Public ReadOnly Property TransferedFrom_Status_Waiting_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Status_Waiting")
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

''''' Common fields for Tags
    <VSEditor("tblHire", "Tags", MaxLength:=4000)>
    Public ReadOnly Property TransferedFrom_Tags As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Tags Value)"
            Return TransferedFrom_HireLK?.Tags
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Tags_Label As String
        Get
            Dim result = ""
            If UserGetLabelDsc("TransferedFrom_Tags", result) Then Return result
            Return XperiosLanguage.GetLanguageString("Tags", "Tags")
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModes.ShowAll
                            If TransferedFrom_Tags = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

End Class
