Imports Tortenix.Xperios.Core
Imports SkiaSharp
Imports HtmlAgilityPack
Imports Tortenix.Xperios.Models
Imports System.ComponentModel
Partial Public Class DLInvoiceLineViewModel

#Region "Navigation"
#Region "tblServiceType"

    <VSEditor("tblServiceType", "ServiceTypeSubTitle", MaxLength:=100)>
    Public ReadOnly Property ServiceType_ServiceTypeSubTitle As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ServiceTypeSubTitle Value)"
            Return ServiceType_ServiceTypeLK?.ServiceTypeSubTitle
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeSubTitle_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeSubTitle")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
                        If ServiceType_ServiceTypeSubTitle = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True

            End Select
        End Get
    End Property






    Public ReadOnly Property ServiceType_ServiceTypeFullDsc_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ServiceType_ServiceTypeFullDsc", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("ServiceTypeFullDsc", "Service Type Full")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_ServiceTypeFullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
                        If ServiceType_ServiceTypeFullDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True

            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "LedgerCode")>
    Public ReadOnly Property ServiceType_LedgerCode As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ServiceType_ServiceTypeLK?.LedgerCode
        End Get
    End Property

    Public ReadOnly Property ServiceType_LedgerCode_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ServiceType_LedgerCode", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim InViewMode = ViewMode
                    Return True
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "Department")>
    Public ReadOnly Property ServiceType_Department As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ServiceType_ServiceTypeLK?.Department
        End Get
    End Property

    Public ReadOnly Property ServiceType_Department_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ServiceType_Department", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("Department", "Department")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_Department_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_Department")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
                        If ServiceType_Department Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True

            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "TermsAndConditionsURL", MaxLength:=200)>
    Public ReadOnly Property ServiceType_TermsAndConditionsURL As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(TermsAndConditionsURL Value)"

            Return ServiceType_ServiceTypeLK?.TermsAndConditionsURL
        End Get
    End Property

    Public ReadOnly Property ServiceType_TermsAndConditionsURL_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ServiceType_TermsAndConditionsURL", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("TermsAndConditionsURL", "Terms And Conditions URL")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_TermsAndConditionsURL_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_TermsAndConditionsURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
                        If ServiceType_TermsAndConditionsURL = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True

            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "TermsAndConditions", MaxLength:=10000)>
    Public ReadOnly Property ServiceType_TermsAndConditions As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(TermsAndConditions Value)"
            Return ServiceType_ServiceTypeLK?.TermsAndConditions
        End Get
    End Property

    Public ReadOnly Property ServiceType_TermsAndConditions_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ServiceType_TermsAndConditions", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("TermsAndConditions", "Terms And Conditions")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_TermsAndConditions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_TermsAndConditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
                        If ServiceType_TermsAndConditions = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True

            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "FromEmail", MaxLength:=128)>
    Public ReadOnly Property ServiceType_FromEmail As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FromEmail Value)"
            Return ServiceType_ServiceTypeLK?.FromEmail
        End Get
    End Property

    Public ReadOnly Property ServiceType_FromEmail_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ServiceType_FromEmail", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("FromEmail", "From Email")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_FromEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_FromEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
                        If ServiceType_FromEmail = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True

            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "ReplyEmail", MaxLength:=128)>
    Public ReadOnly Property ServiceType_ReplyEmail As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ReplyEmail Value)"
            Return ServiceType_ServiceTypeLK?.ReplyEmail
        End Get
    End Property

    Public ReadOnly Property ServiceType_ReplyEmail_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ServiceType_ReplyEmail", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("ReplyEmail", "Reply Email")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_ReplyEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ReplyEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
                        If ServiceType_ReplyEmail = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True

            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "EnquiryTelNo", MaxLength:=30)>
    Public ReadOnly Property ServiceType_EnquiryTelNo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(EnquiryTelNo Value)"
            Return ServiceType_ServiceTypeLK?.EnquiryTelNo
        End Get
    End Property

    Public ReadOnly Property ServiceType_EnquiryTelNo_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ServiceType_EnquiryTelNo", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("EnquiryTelNo", "Enquiry Tel No")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_EnquiryTelNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_EnquiryTelNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
                        If ServiceType_EnquiryTelNo = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True

            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "OfferDiscountCodes")>
    Public ReadOnly Property ServiceType_OfferDiscountCodes As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.OfferDiscountCodes
        End Get
    End Property

    Public ReadOnly Property ServiceType_OfferDiscountCodes_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ServiceType_OfferDiscountCodes", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("OfferDiscountCodes", "Offer Discount Codes")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_OfferDiscountCodes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_OfferDiscountCodes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim InViewMode = ViewMode
                    Return True
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "DaysOffersOpen")>
    Public ReadOnly Property ServiceType_DaysOffersOpen As [Byte]
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return ServiceType_ServiceTypeLK?.DaysOffersOpen
        End Get
    End Property

    Public ReadOnly Property ServiceType_DaysOffersOpen_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ServiceType_DaysOffersOpen", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("DaysOffersOpen", "Days Offers Open")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_DaysOffersOpen_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DaysOffersOpen")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim InViewMode = ViewMode
                    Return True
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "OfferOpenPeriodText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_OfferOpenPeriodText As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(OfferOpenPeriodText Value)"
            Return ServiceType_ServiceTypeLK?.OfferOpenPeriodText
        End Get
    End Property

    Public ReadOnly Property ServiceType_OfferOpenPeriodText_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ServiceType_OfferOpenPeriodText", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("OfferOpenPeriodText", "Offer Open Period Text")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_OfferOpenPeriodText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_OfferOpenPeriodText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
                        If ServiceType_OfferOpenPeriodText = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True

            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "OfferNotificationFrequency")>
    Public ReadOnly Property ServiceType_OfferNotificationFrequency As [Byte]
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return ServiceType_ServiceTypeLK?.OfferNotificationFrequency
        End Get
    End Property

    Public ReadOnly Property ServiceType_OfferNotificationFrequency_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ServiceType_OfferNotificationFrequency", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("OfferNotificationFrequency", "Offer Notification Frequency")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_OfferNotificationFrequency_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_OfferNotificationFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim InViewMode = ViewMode
                    Return True
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "DaysInvitesOpen")>
    Public ReadOnly Property ServiceType_DaysInvitesOpen As [Byte]
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return ServiceType_ServiceTypeLK?.DaysInvitesOpen
        End Get
    End Property

    Public ReadOnly Property ServiceType_DaysInvitesOpen_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ServiceType_DaysInvitesOpen", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("DaysInvitesOpen", "Days Invites Open")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_DaysInvitesOpen_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DaysInvitesOpen")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim InViewMode = ViewMode
                    Return True
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "InviteOpenPeriodText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_InviteOpenPeriodText As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(InviteOpenPeriodText Value)"
            Return ServiceType_ServiceTypeLK?.InviteOpenPeriodText
        End Get
    End Property

    Public ReadOnly Property ServiceType_InviteOpenPeriodText_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ServiceType_InviteOpenPeriodText", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("InviteOpenPeriodText", "Invite Open Period Text")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_InviteOpenPeriodText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InviteOpenPeriodText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
                        If ServiceType_InviteOpenPeriodText = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True

            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "InviteNotificationFrequency")>
    Public ReadOnly Property ServiceType_InviteNotificationFrequency As [Byte]
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return ServiceType_ServiceTypeLK?.InviteNotificationFrequency
        End Get
    End Property

    Public ReadOnly Property ServiceType_InviteNotificationFrequency_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ServiceType_InviteNotificationFrequency", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("InviteNotificationFrequency", "Invite Notification Frequency")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_InviteNotificationFrequency_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InviteNotificationFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim InViewMode = ViewMode
                    Return True
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "Manager")>
    Public ReadOnly Property ServiceType_Manager As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ServiceType_ServiceTypeLK?.Manager
        End Get
    End Property

    Public ReadOnly Property ServiceType_Manager_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ServiceType_Manager", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("Manager", "Manager")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_Manager_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_Manager")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
                        If ServiceType_Manager Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True

            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "AssistantManager")>
    Public ReadOnly Property ServiceType_AssistantManager As System.Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ServiceType_ServiceTypeLK?.AssistantManager
        End Get
    End Property

    Public ReadOnly Property ServiceType_AssistantManager_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ServiceType_AssistantManager", LabelDsc) = False Then LabelDsc = XperiosLanguage.GetLanguageString("AssistantManager", "Assistant Manager")
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_AssistantManager_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AssistantManager")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
                        If ServiceType_AssistantManager Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True

            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "BookingType")>
    Public ReadOnly Property ServiceType_BookingType As [Int32]
        Get
            If Bootstrapper.IsDesignMode Then Return CInt(0)
            Return ServiceType_ServiceTypeLK?.BookingType
        End Get
    End Property

#End Region

#End Region

End Class
