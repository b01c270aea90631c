' Supplies the caption and the visibility rule for GroupMemberViewModel's ProgressedFrom_VATRate
' value, letting per-user settings take priority over the defaults. The label prefers a
' user-defined description and otherwise falls back to the language lookup. Visibility follows the
' user's setting, and only in automatic mode does it depend on the view mode and the rate itself.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models.Interfaces
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.ViewModels.ViewModels

Partial Public Class GroupMemberViewModel

#Region " ProgressedFrom_VATRate "
    Public ReadOnly Property ProgressedFrom_VATRate_Label() As String
        Get
            Dim result As String = ""
            ' UserGetLabelDsc returns True when a user label exists and fills result through the
            ' argument. When it returns False, the language string for key "VATRate" is used
            ' instead.
            If Not Me.UserGetLabelDsc(NameOf(Me.ProgressedFrom_VATRate), result) Then
                result = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ProgressedFrom_VATRate_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.ProgressedFrom_VATRate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    ' In Read mode a zero rate hides the field, so a rate of 0 gives False and 21
                    ' gives True. Any other view mode reaches the Return True below.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Read
                            If Me.ProgressedFrom_VATRate = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                    End Select
                    Return True
            End Select
            ' Any visibility value other than the three handled cases hides the field.
            Return False
        End Get
    End Property
#End Region

#Region " ProgressedFrom_ServiceTypeDsc "


#End Region

#Region " ProgressedFrom_ServiceTypeCategory "


#End Region

#Region " ProgressedFrom_UseOfferProcess "


#End Region

#Region " ProgressedFrom_InvoiceFrequency "


#End Region

#Region " ProgressedFrom_DirectPurchase "


#End Region

#Region " ProgressedFrom_FirstName "


#End Region

#Region " ProgressedFrom_LastName "


#End Region

#Region " ProgressedFrom_BlockAllCommunication "


#End Region

#Region " ProgressedFrom_ProgressedFrom "


#End Region

#Region " ProgressedFrom_ProgressedTo "


#End Region

#Region " ProgressedFrom_ProgressedNotification "



#End Region

#Region " ProgressedFrom_TransferedFrom "


#End Region

#Region " ProgressedFrom_TransferedTo "


#End Region

#Region " ProgressedFrom_LedgerCode "


#End Region

#Region " ProgressedFrom_LedgerCodeDsc "


#End Region

#Region " ProgressedFrom_LedgerCodeRef "


#End Region

End Class
