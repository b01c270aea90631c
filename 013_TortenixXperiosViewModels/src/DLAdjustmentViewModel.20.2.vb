Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels
Partial Public Class DLAdjustmentViewModel

#Region " ServiceType_MultiActivityAdultDiscount "



#End Region
#Region " ServiceType_MultiActivityDiscountMaxNo "




#End Region
#Region " ServiceType_SendWithdrawalEmail "




#End Region
#Region " ServiceType_SendTransferEmail "




#End Region
#Region " ServiceType_SendNextLessonEmail "




#End Region
#Region " ServiceType_SendWithdrawalAndTransferToTeacherEmail "




#End Region
#Region " ServiceType_SendNewApplicationToTeacherEmail "




#End Region
#Region " ServiceType_SendResourceAssignedEmail "




#End Region
#Region " ServiceType_ResourceServiceType "




#End Region
#Region " ServiceType_AssignmentInfo "




#End Region
#Region " ServiceType_ApplicationText "




#End Region
#Region " ServiceType_AcceptedText "




#End Region
#Region " ServiceType_OfferAcceptanceInfo "




#End Region
#Region " ServiceType_WithdrawalEmailText "




#End Region
#Region " ServiceType_WithdrawalRequestText "




#End Region
#Region " ServiceType_DirectPurchase "




#End Region
#Region " ServiceType_UseOfferProcess "




#End Region
#Region " ServiceType_ProgressSchedules "




#End Region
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
