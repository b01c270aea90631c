Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models


Partial Public Class ConfigurationViewModel

    '-----------------------------------BEGIN DESIGNER LOCK - EDIT ONLY BETWEEN HERE - ADD CUSTOM CODE BELOW-----------------------------------
#Region "Property (Tortenix - Do not edit)"

    Public ReadOnly Property PupilConsent6ServiceType_Department_Label() As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("PupilConsent6ServiceType_Department", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Department", "Department")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_Department_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent6ServiceType_Department")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return PupilConsent6ServiceType_Department.HasValue
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblServiceType", "TermsAndConditionsURL", MaxLength:=200)>
    Public ReadOnly Property PupilConsent6ServiceType_TermsAndConditionsURL As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(TermsAndConditionsURL Value)"
            Return Me.PupilConsent6ServiceType_ServiceTypeLK?.TermsAndConditionsURL
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_TermsAndConditionsURL_Label() As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("PupilConsent6ServiceType_TermsAndConditionsURL", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("TermsAndConditionsURL", "Terms And Conditions URL")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_TermsAndConditionsURL_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent6ServiceType_TermsAndConditionsURL")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If PupilConsent6ServiceType_TermsAndConditionsURL = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblServiceType", "TermsAndConditions", MaxLength:=10000)>
    Public ReadOnly Property PupilConsent6ServiceType_TermsAndConditions As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(TermsAndConditions Value)"
            Return Me.PupilConsent6ServiceType_ServiceTypeLK?.TermsAndConditions
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_TermsAndConditions_Label() As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("PupilConsent6ServiceType_TermsAndConditions", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("TermsAndConditions", "Terms And Conditions")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_TermsAndConditions_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent6ServiceType_TermsAndConditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If PupilConsent6ServiceType_TermsAndConditions = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblServiceType", "FromEmail", MaxLength:=128)>
    Public ReadOnly Property PupilConsent6ServiceType_FromEmail As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FromEmail Value)"
            Return Me.PupilConsent6ServiceType_ServiceTypeLK?.FromEmail
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_FromEmail_Label() As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("PupilConsent6ServiceType_FromEmail", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("FromEmail", "From Email")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_FromEmail_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent6ServiceType_FromEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If PupilConsent6ServiceType_FromEmail = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblServiceType", "ReplyEmail", MaxLength:=128)>
    Public ReadOnly Property PupilConsent6ServiceType_ReplyEmail As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ReplyEmail Value)"
            Return Me.PupilConsent6ServiceType_ServiceTypeLK?.ReplyEmail
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_ReplyEmail_Label() As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("PupilConsent6ServiceType_ReplyEmail", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("ReplyEmail", "Reply Email")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_ReplyEmail_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent6ServiceType_ReplyEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If PupilConsent6ServiceType_ReplyEmail = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblServiceType", "EnquiryTelNo", MaxLength:=30)>
    Public ReadOnly Property PupilConsent6ServiceType_EnquiryTelNo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(EnquiryTelNo Value)"
            Return Me.PupilConsent6ServiceType_ServiceTypeLK?.EnquiryTelNo
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_EnquiryTelNo_Label() As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("PupilConsent6ServiceType_EnquiryTelNo", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("EnquiryTelNo", "Enquiry Tel No")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_EnquiryTelNo_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent6ServiceType_EnquiryTelNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If PupilConsent6ServiceType_EnquiryTelNo = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblServiceType", "OfferDiscountCodes")>
    Public ReadOnly Property PupilConsent6ServiceType_OfferDiscountCodes As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return Me.PupilConsent6ServiceType_ServiceTypeLK?.OfferDiscountCodes
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_OfferDiscountCodes_Label() As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("PupilConsent6ServiceType_OfferDiscountCodes", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("OfferDiscountCodes", "Offer Discount Codes")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_OfferDiscountCodes_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent6ServiceType_OfferDiscountCodes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode

                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    <VSEditor("tblServiceType", "DaysOffersOpen")>
    Public ReadOnly Property PupilConsent6ServiceType_DaysOffersOpen As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return Me.PupilConsent6ServiceType_ServiceTypeLK?.DaysOffersOpen
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_DaysOffersOpen_Label() As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("PupilConsent6ServiceType_DaysOffersOpen", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("DaysOffersOpen", "Days Offers Open")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_DaysOffersOpen_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent6ServiceType_DaysOffersOpen")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode

                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    <VSEditor("tblServiceType", "OfferOpenPeriodText", MaxLength:=4000)>
    Public ReadOnly Property PupilConsent6ServiceType_OfferOpenPeriodText As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(OfferOpenPeriodText Value)"
            Return Me.PupilConsent6ServiceType_ServiceTypeLK?.OfferOpenPeriodText
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_OfferOpenPeriodText_Label() As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("PupilConsent6ServiceType_OfferOpenPeriodText", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("OfferOpenPeriodText", "Offer Open Period Text")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_OfferOpenPeriodText_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent6ServiceType_OfferOpenPeriodText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If PupilConsent6ServiceType_OfferOpenPeriodText = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblServiceType", "OfferNotificationFrequency")>
    Public ReadOnly Property PupilConsent6ServiceType_OfferNotificationFrequency As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return Me.PupilConsent6ServiceType_ServiceTypeLK?.OfferNotificationFrequency
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_OfferNotificationFrequency_Label() As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("PupilConsent6ServiceType_OfferNotificationFrequency", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("OfferNotificationFrequency", "Offer Notification Frequency")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_OfferNotificationFrequency_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent6ServiceType_OfferNotificationFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode

                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property


    <VSEditor("tblServiceType", "DaysInvitesOpen")>
    Public ReadOnly Property PupilConsent6ServiceType_DaysInvitesOpen As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return Me.PupilConsent6ServiceType_ServiceTypeLK?.DaysInvitesOpen
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_DaysInvitesOpen_Label() As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("PupilConsent6ServiceType_DaysInvitesOpen", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("DaysInvitesOpen", "Days Invites Open")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_DaysInvitesOpen_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent6ServiceType_DaysInvitesOpen")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode

                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property

    <VSEditor("tblServiceType", "InviteOpenPeriodText", MaxLength:=4000)>
    Public ReadOnly Property PupilConsent6ServiceType_InviteOpenPeriodText As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(InviteOpenPeriodText Value)"
            Return Me.PupilConsent6ServiceType_ServiceTypeLK?.InviteOpenPeriodText
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_InviteOpenPeriodText_Label() As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("PupilConsent6ServiceType_InviteOpenPeriodText", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("InviteOpenPeriodText", "Invite Open Period Text")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_InviteOpenPeriodText_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent6ServiceType_InviteOpenPeriodText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If PupilConsent6ServiceType_InviteOpenPeriodText = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblServiceType", "InviteNotificationFrequency")>
    Public ReadOnly Property PupilConsent6ServiceType_InviteNotificationFrequency As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return Me.PupilConsent6ServiceType_ServiceTypeLK?.InviteNotificationFrequency
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_InviteNotificationFrequency_Label() As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("PupilConsent6ServiceType_InviteNotificationFrequency", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("InviteNotificationFrequency", "Invite Notification Frequency")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_InviteNotificationFrequency_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent6ServiceType_InviteNotificationFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode

                        Case Else
                            Return True

                    End Select
                Case Else
                    Return False
            End Select

        End Get
    End Property


    <VSEditor("tblServiceType", "Manager")>
    Public ReadOnly Property PupilConsent6ServiceType_Manager As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.PupilConsent6ServiceType_ServiceTypeLK?.Manager
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_Manager_Label() As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("PupilConsent6ServiceType_Manager", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Manager", "Manager")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_Manager_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent6ServiceType_Manager")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return PupilConsent6ServiceType_Manager.HasValue
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "AssistantManager")>
    Public ReadOnly Property PupilConsent6ServiceType_AssistantManager As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.PupilConsent6ServiceType_ServiceTypeLK?.AssistantManager
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_AssistantManager_Label() As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("PupilConsent6ServiceType_AssistantManager", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("AssistantManager", "Assistant Manager")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_AssistantManager_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent6ServiceType_AssistantManager")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return PupilConsent6ServiceType_AssistantManager.HasValue
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblServiceType", "BookingType")>
    Public ReadOnly Property PupilConsent6ServiceType_BookingType As Int32
        Get
            If Bootstrapper.IsDesignMode Then Return 0
            Return If(Me.PupilConsent6ServiceType_ServiceTypeLK?.BookingType, 0)
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_BookingType_Formatted() As String
        Get
            Dim Result As String = ""
            If UserGetFormattedValue("PupilConsent6ServiceType_BookingType", Result) = False Then
                Select Case PupilConsent6ServiceType_BookingType
                    Case 0
                        Return "Individual"
                    Case 1
                        Return "Groups"
                    Case 2
                        Return "List"
                    Case Else
                        Return ""
                End Select
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_BookingType_Label() As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("PupilConsent6ServiceType_BookingType", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("BookingType", "Booking Type")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_BookingType_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent6ServiceType_BookingType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Select Case PupilConsent6ServiceType_BookingType
                            Case 0
                                Return PupilConsent6ServiceType_ServiceTypeLK IsNot Nothing
                            Case 1
                                Return True
                            Case 2
                                Return True
                            Case Else
                                Return True
                        End Select
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_BookingType_Individual_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent6ServiceType_BookingType_Individual")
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
    Public ReadOnly Property PupilConsent6ServiceType_BookingType_Groups_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent6ServiceType_BookingType_Groups")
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
    Public ReadOnly Property PupilConsent6ServiceType_BookingType_List_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent6ServiceType_BookingType_List")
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
    <VSEditor("tblServiceType", "DelegateType1", MaxLength:=50)>
    Public ReadOnly Property PupilConsent6ServiceType_DelegateType1 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DelegateType1 Value)"
            Return Me.PupilConsent6ServiceType_ServiceTypeLK?.DelegateType1
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_DelegateType1_Label() As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("PupilConsent6ServiceType_DelegateType1", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("DelegateType1", "Delegate Type 1")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_DelegateType1_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent6ServiceType_DelegateType1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If PupilConsent6ServiceType_DelegateType1 = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblServiceType", "DelegateType2", MaxLength:=50)>
    Public ReadOnly Property PupilConsent6ServiceType_DelegateType2 As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DelegateType2 Value)"
            Return Me.PupilConsent6ServiceType_ServiceTypeLK?.DelegateType2
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_DelegateType2_Label() As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("PupilConsent6ServiceType_DelegateType2", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("DelegateType2", "Delegate Type 2")
            End If
            Return Result
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_DelegateType2_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent6ServiceType_DelegateType2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If PupilConsent6ServiceType_DelegateType2 = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
    '------------------------------------END DESIGNER LOCK - ADD NO CUSTOM CODE BELOW THIS LINE------------------------------------

End Class
