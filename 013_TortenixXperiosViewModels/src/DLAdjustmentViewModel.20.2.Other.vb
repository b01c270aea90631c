Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLAdjustmentViewModel
#Region " ServiceType_ProgressPupils "

    ''' <summary>
    ''' This read-only flag comes from the service type lookup. It is False in design mode and when
    ''' no lookup is present.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceType", "ProgressPupils")>
    Public ReadOnly Property ServiceType_ProgressPupils() As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim c As LKServiceTypeViewModel = Me.ServiceType_ServiceTypeLK
            If c Is Nothing Then
                Return Nothing
            End If
            Return c.ProgressPupils
        End Get
    End Property

    ''' <summary>
    ''' A user-defined label for ServiceType_ProgressPupils takes precedence over the translated
    ''' ProgressPupils text.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPupils_Label As String
        Get
            Dim ret As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_ProgressPupils", ret) Then
                ret = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("ProgressPupils", "Progress Pupils")
            End If
            Return ret
        End Get
    End Property

#End Region

End Class
