Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Core

Partial Public Class TuitionApplicantViewModel
    Inherits PupilActivityViewModel

    Public ReadOnly Property ServiceType_DirectPurchase_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("ServiceType_DirectPurchase", str) Then Return str
            Return [Shared].ViewModels.XperiosLanguage.GetLanguageString("DirectPurchase", "Direct Purchase")
        End Get
    End Property
    Public ReadOnly Property ServiceType_DirectPurchase_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DirectPurchase")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyBound
                    Dim cViewMode = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblServiceType", "UseOfferProcess")>
    Public ReadOnly Property ServiceType_UseOfferProcess As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.UseOfferProcess
        End Get
    End Property
    Public ReadOnly Property ServiceType_UseOfferProcess_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("ServiceType_UseOfferProcess", str) Then Return str
            Return [Shared].ViewModels.XperiosLanguage.GetLanguageString("UseOfferProcess", "Use Offer Process")
        End Get
    End Property
    Public ReadOnly Property ServiceType_UseOfferProcess_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_UseOfferProcess")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyBound
                    Dim cViewMode = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblServiceType", "ProgressSchedules")>
    Public ReadOnly Property ServiceType_ProgressSchedules As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.ProgressSchedules
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressSchedules_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("ServiceType_ProgressSchedules", str) Then Return str
            Return [Shared].ViewModels.XperiosLanguage.GetLanguageString("ProgressSchedules", "Progress Schedules")
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressSchedules_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressSchedules")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyBound
                    Dim cViewMode = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblServiceType", "ProgressPupils")>
    Public ReadOnly Property ServiceType_ProgressPupils As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.ProgressPupils
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressPupils_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("ServiceType_ProgressPupils", str) Then Return str
            Return [Shared].ViewModels.XperiosLanguage.GetLanguageString("ProgressPupils", "Progress Pupils")
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressPupils_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPupils")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyBound
                    Dim cViewMode = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblServiceType", "ProgressPupilsAutomatically")>
    Public ReadOnly Property ServiceType_ProgressPupilsAutomatically As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.ProgressPupilsAutomatically
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressPupilsAutomatically_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("ServiceType_ProgressPupilsAutomatically", str) Then Return str
            Return [Shared].ViewModels.XperiosLanguage.GetLanguageString("ProgressPupilsAutomatically", "Progress Pupils Automatically")
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressPupilsAutomatically_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPupilsAutomatically")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyBound
                    Dim cViewMode = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblServiceType", "ProgressPupilsReminderPeriod")>
    Public ReadOnly Property ServiceType_ProgressPupilsReminderPeriod As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return ServiceType_ServiceTypeLK?.ProgressPupilsReminderPeriod
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressPupilsReminderPeriod_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("ServiceType_ProgressPupilsReminderPeriod", str) Then Return str
            Return [Shared].ViewModels.XperiosLanguage.GetLanguageString("ProgressPupilsReminderPeriod", "Progress Pupils Reminder Period")
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressPupilsReminderPeriod_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPupilsReminderPeriod")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyBound
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.[Stated] Then
                        If Me.ServiceType_ProgressPupilsReminderPeriod = 0 Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblServiceType", "ProgressPupilsTimeLimit")>
    Public ReadOnly Property ServiceType_ProgressPupilsTimeLimit As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return ServiceType_ServiceTypeLK?.ProgressPupilsTimeLimit
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressPupilsTimeLimit_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("ServiceType_ProgressPupilsTimeLimit", str) Then Return str
            Return [Shared].ViewModels.XperiosLanguage.GetLanguageString("ProgressPupilsTimeLimit", "Progress Pupils Time Limit")
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressPupilsTimeLimit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPupilsTimeLimit")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyBound
                    Dim cViewMode = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblServiceType", "ShowSLAsByTerm")>
    Public ReadOnly Property ServiceType_ShowSLAsByTerm As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.ShowSLAsByTerm
        End Get
    End Property
    Public ReadOnly Property ServiceType_ShowSLAsByTerm_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("ServiceType_ShowSLAsByTerm", str) Then Return str
            Return [Shared].ViewModels.XperiosLanguage.GetLanguageString("ShowSLAsByTerm", "Show SLAs By Term")
        End Get
    End Property
    Public ReadOnly Property ServiceType_ShowSLAsByTerm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ShowSLAsByTerm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyBound
                    Dim cViewMode = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblServiceType", "StartDateOption")>
    Public ReadOnly Property ServiceType_StartDateOption As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return ServiceType_ServiceTypeLK?.StartDateOption
        End Get
    End Property
    Public ReadOnly Property ServiceType_StartDateOption_Formatted As String
        Get
            Dim str As String = ""
            If UserGetFormattedValue("ServiceType_StartDateOption", str) Then Return str
            Const vStartASAP As Byte = 1
            Const vStartHalfTerm As Byte = 2
            Const vStartNextTerm As Byte = 4

            If Me.ServiceType_StartDateOption And vStartASAP Then
                If str <> "" Then str += " And "
                str += "Start ASAP"
            End If
            If Me.ServiceType_StartDateOption And vStartHalfTerm Then
                If str <> "" Then str += " And "
                str += "Start of Term or Half Term"
            End If
            If Me.ServiceType_StartDateOption And vStartNextTerm Then
                If str <> "" Then str += " And "
                str += "Start Next Term"
            End If
            Return str
        End Get
    End Property
    Public ReadOnly Property ServiceType_StartDateOption_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("ServiceType_StartDateOption", str) Then Return str
            Return [Shared].ViewModels.XperiosLanguage.GetLanguageString("StartDateOption", "Start Date Option")
        End Get
    End Property
    Public ReadOnly Property ServiceType_StartDateOption_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyBound
                    Dim cViewMode = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ServiceType_StartDateOption_StartASAP_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption_StartASAP")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyBound
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ServiceType_StartDateOption_StartNextHalfTerm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption_StartNextHalfTerm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyBound
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ServiceType_StartDateOption_StartNextTerm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption_StartNextTerm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyBound
                    Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblServiceType", "StartDateOverrun")>
    Public ReadOnly Property ServiceType_StartDateOverrun As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return ServiceType_ServiceTypeLK?.StartDateOverrun
        End Get
    End Property
    Public ReadOnly Property ServiceType_StartDateOverrun_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("ServiceType_StartDateOverrun", str) Then Return str
            Return [Shared].ViewModels.XperiosLanguage.GetLanguageString("StartDateOverrun", "Start Date Overrun")
        End Get
    End Property
    Public ReadOnly Property ServiceType_StartDateOverrun_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOverrun")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyBound
                    Dim cViewMode = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblServiceType", "InvoiceFrequency", MaxLength:=1)>
    Public ReadOnly Property ServiceType_InvoiceFrequency As String
        Get
            If Bootstrapper.IsDesignMode Then Return "T"
            Return ServiceType_ServiceTypeLK?.InvoiceFrequency
        End Get
    End Property
    Public ReadOnly Property ServiceType_InvoiceFrequency_Formatted As String
        Get
            Dim str As String = ""
            If UserGetFormattedValue("ServiceType_InvoiceFrequency", str) Then Return str
            Select Case Me.ServiceType_InvoiceFrequency
                Case Nothing
                    Return ""
                Case "T"
                    Return "Termly"
                Case "Y"
                    Return "Yearly"
                Case Else
                    Return ""
            End Select
        End Get
    End Property
    Public ReadOnly Property ServiceType_InvoiceFrequency_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("ServiceType_InvoiceFrequency", str) Then Return str
            Return [Shared].ViewModels.XperiosLanguage.GetLanguageString("InvoiceFrequency", "Invoice Frequency")
        End Get
    End Property
    Public ReadOnly Property ServiceType_InvoiceFrequency_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyBound
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.[Stated] Then
                        If Me.ServiceType_InvoiceFrequency = "" Then Return False
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ServiceType_InvoiceFrequency_Termly_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrequency_Termly")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyBound
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ServiceType_InvoiceFrequency_Yearly_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrequency_Yearly")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyBound
                    Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblServiceType", "AutoSchedule")>
    Public ReadOnly Property ServiceType_AutoSchedule As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.AutoSchedule
        End Get
    End Property
    Public ReadOnly Property ServiceType_AutoSchedule_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("ServiceType_AutoSchedule", str) Then Return str
            Return [Shared].ViewModels.XperiosLanguage.GetLanguageString("AutoSchedule", "Auto Schedule")
        End Get
    End Property
    Public ReadOnly Property ServiceType_AutoSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AutoSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyBound
                    Dim cViewMode = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblServiceType", "ProgressPupilsDiscountsReApply")>
    Public ReadOnly Property ServiceType_ProgressPupilsDiscountsReApply As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.ProgressPupilsDiscountsReApply
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressPupilsDiscountsReApply_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("ServiceType_ProgressPupilsDiscountsReApply", str) Then Return str
            Return [Shared].ViewModels.XperiosLanguage.GetLanguageString("ProgressPupilsDiscountsReApply", "Progress Pupils Discounts Re Apply")
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressPupilsDiscountsReApply_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPupilsDiscountsReApply")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyBound
                    Dim cViewMode = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblServiceType", "IncludeTimeInOfferEmails")>
    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.IncludeTimeInOfferEmails
        End Get
    End Property
    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("ServiceType_IncludeTimeInOfferEmails", str) Then Return str
            Return [Shared].ViewModels.XperiosLanguage.GetLanguageString("IncludeTimeInOfferEmails", "Include Time In Offer Emails")
        End Get
    End Property
    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_IncludeTimeInOfferEmails")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyBound
                    Dim cViewMode = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblServiceType", "AllowOrganisations")>
    Public ReadOnly Property ServiceType_AllowOrganisations As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.AllowOrganisations
        End Get
    End Property
    Public ReadOnly Property ServiceType_AllowOrganisations_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("ServiceType_AllowOrganisations", str) Then Return str
            Return [Shared].ViewModels.XperiosLanguage.GetLanguageString("AllowOrganisations", "Allow Organisations")
        End Get
    End Property
    Public ReadOnly Property ServiceType_AllowOrganisations_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AllowOrganisations")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyBound
                    Dim cViewMode = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblServiceType", "AllowIndividuals")>
    Public ReadOnly Property ServiceType_AllowIndividuals As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.AllowIndividuals
        End Get
    End Property
    Public ReadOnly Property ServiceType_AllowIndividuals_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("ServiceType_AllowIndividuals", str) Then Return str
            Return [Shared].ViewModels.XperiosLanguage.GetLanguageString("AllowIndividuals", "Allow Individuals")
        End Get
    End Property
    Public ReadOnly Property ServiceType_AllowIndividuals_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AllowIndividuals")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.PropertyBound
                    Dim cViewMode = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblServiceType", "TeacherActivityType")>
    Public ReadOnly Property ServiceType_TeacherActivityType As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ServiceType_ServiceTypeLK?.TeacherActivityType
        End Get
    End Property
    Public ReadOnly Property ServiceType_TeacherActivityType_Label As String
        Get
            Dim str As String = ""
            If UserGetLabelDsc("ServiceType_TeacherActivityType", str) Then Return str
            Return [Shared].ViewModels.XperiosLanguage.GetLanguageString("TeacherActivityType", "Teacher Activity Type")
        End Get
    End Property


End Class
