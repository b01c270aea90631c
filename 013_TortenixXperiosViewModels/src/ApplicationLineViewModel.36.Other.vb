Imports System
Imports Tortenix.Core
Imports Tortenix.Core.Search
Imports Tortenix.Core.Tools
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.ViewModels.XperiosEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class ApplicationLineViewModel
#Region "ServiceType_ProgressPupils"

    ''' <summary>
    ''' The attribute ties this value to the ProgressPupils column of tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressPupils")>
    Public ReadOnly Property ServiceType_ProgressPupils As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.ProgressPupils
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressPupils_Label As String
        Get
            Dim Res As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_ProgressPupils", Res) Then
                Res = XperiosLanguage.GetLanguageString("ProgressPupils", "Progress Pupils")
            End If
            Return Res
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressPupils_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPupils")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckProperty
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region
#Region "ServiceType_ProgressPupilsAutomatically"

    <VSEditor("tblServiceType", "ProgressPupilsAutomatically")>
    Public ReadOnly Property ServiceType_ProgressPupilsAutomatically As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.ProgressPupilsAutomatically
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressPupilsAutomatically_Label As String
        Get
            Dim Res As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_ProgressPupilsAutomatically", Res) Then
                Res = XperiosLanguage.GetLanguageString("ProgressPupilsAutomatically", "Progress Pupils Automatically")
            End If
            Return Res
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressPupilsAutomatically_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPupilsAutomatically")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckProperty
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region
#Region "ServiceType_ProgressPupilsReminderPeriod"

    <VSEditor("tblServiceType", "ProgressPupilsReminderPeriod")>
    Public ReadOnly Property ServiceType_ProgressPupilsReminderPeriod As Integer
        Get
            ' The design-mode placeholder is 1 rather than 0, so the Edit-mode rule below keeps
            ' the field visible in the designer.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return 1
            Return ServiceType_ServiceTypeLK?.ProgressPupilsReminderPeriod
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressPupilsReminderPeriod_Label As String
        Get
            Dim Res As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_ProgressPupilsReminderPeriod", Res) Then
                Res = XperiosLanguage.GetLanguageString("ProgressPupilsReminderPeriod", "Progress Pupils Reminder Period")
            End If
            Return Res
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressPupilsReminderPeriod_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPupilsReminderPeriod")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckProperty
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit
                            ' Zero counts as "not set" and hides the field in Edit mode. Any
                            ' nonzero period, for example 1, keeps it shown. Outside Edit mode the
                            ' field is shown even at zero.
                            If ServiceType_ProgressPupilsReminderPeriod = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region
#Region "ServiceType_ProgressPupilsTimeLimit"

    ''' <summary>
    ''' Stored as a Byte, so the time limit is held in the range 0 to 255.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressPupilsTimeLimit")>
    Public ReadOnly Property ServiceType_ProgressPupilsTimeLimit As Byte
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return 1
            Return ServiceType_ServiceTypeLK?.ProgressPupilsTimeLimit
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressPupilsTimeLimit_Label As String
        Get
            Dim Res As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_ProgressPupilsTimeLimit", Res) Then
                Res = XperiosLanguage.GetLanguageString("ProgressPupilsTimeLimit", "Progress Pupils Time Limit")
            End If
            Return Res
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressPupilsTimeLimit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPupilsTimeLimit")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckProperty
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region
#Region "ServiceType_ShowSLAsByTerm"

    <VSEditor("tblServiceType", "ShowSLAsByTerm")>
    Public ReadOnly Property ServiceType_ShowSLAsByTerm As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.ShowSLAsByTerm
        End Get
    End Property

    Public ReadOnly Property ServiceType_ShowSLAsByTerm_Label As String
        Get
            Dim Res As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_ShowSLAsByTerm", Res) Then
                Res = XperiosLanguage.GetLanguageString("ShowSLAsByTerm", "Show SLAs By Term")
            End If
            Return Res
        End Get
    End Property

    Public ReadOnly Property ServiceType_ShowSLAsByTerm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ShowSLAsByTerm")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckProperty
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region
#Region "ServiceType_ProgressPupilsDiscountsReApply"

    ''' <summary>
    ''' The attribute ties this value to the ProgressPupilsDiscountsReApply column of
    ''' tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressPupilsDiscountsReApply")>
    Public ReadOnly Property ServiceType_ProgressPupilsDiscountsReApply As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.ProgressPupilsDiscountsReApply
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressPupilsDiscountsReApply_Label As String
        Get
            Dim Res As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_ProgressPupilsDiscountsReApply", Res) Then
                Res = XperiosLanguage.GetLanguageString("ProgressPupilsDiscountsReApply", "Progress Pupils Discounts Re Apply")
            End If
            Return Res
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressPupilsDiscountsReApply_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPupilsDiscountsReApply")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckProperty
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property


#End Region

End Class
