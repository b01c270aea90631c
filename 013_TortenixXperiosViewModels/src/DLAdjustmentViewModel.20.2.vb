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
End Class
