Imports System.ComponentModel
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class HireViewModel
    '-------------------------------------------------------------------------------------------------------------------------
    <VSEditor("tblServiceType", "ShowSLAsByTerm")>
    Public ReadOnly Property ServiceType_ShowSLAsByTerm As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return Me.ServiceType_ServiceTypeLK?.ShowSLAsByTerm
        End Get
    End Property
    Public ReadOnly Property ServiceType_ShowSLAsByTerm_Label As String
        Get
            Dim sResult = ""
            If Me.UserGetLabelDsc("ServiceType_ShowSLAsByTerm", sResult) = False Then sResult = XperiosLanguage.GetLanguageString("ShowSLAsByTerm", "Show SLAs By Term")
            Return sResult
        End Get
    End Property
    Public ReadOnly Property ServiceType_ShowSLAsByTerm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ShowSLAsByTerm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Off
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.On
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create, TortenixCoreEnums.ViewModeEnum.Change
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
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
