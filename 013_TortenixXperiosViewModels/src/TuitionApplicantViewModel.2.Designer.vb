Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Core

Partial Public Class TuitionApplicantViewModel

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
            Return XperiosLanguage.GetLanguageString("ProgressPupils", "Progress Pupils")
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
            Return XperiosLanguage.GetLanguageString("ProgressPupilsAutomatically", "Progress Pupils Automatically")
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
            Return XperiosLanguage.GetLanguageString("ProgressPupilsReminderPeriod", "Progress Pupils Reminder Period")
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
            Return XperiosLanguage.GetLanguageString("ProgressPupilsTimeLimit", "Progress Pupils Time Limit")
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
            Return XperiosLanguage.GetLanguageString("ShowSLAsByTerm", "Show SLAs By Term")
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
            Return XperiosLanguage.GetLanguageString("ProgressPupilsDiscountsReApply", "Progress Pupils Discounts Re Apply")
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


End Class
