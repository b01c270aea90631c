Option Strict On
Option Explicit On

Partial Public Class ServiceTypeViewModel

    <Tortenix.Xperios.Core.VSEditor("tblServiceType", "SendServiceRequestAndChangeEmail")>
    Public Property SendServiceRequestAndChangeEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.SendServiceRequestAndChangeEmail
            ElseIf Me.LKServiceTypeViewModel IsNot Nothing Then
                Return Me.LKServiceTypeViewModel.GetValue(Of Boolean)("SendServiceRequestAndChangeEmail")
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Boolean = ItemModel.SendServiceRequestAndChangeEmail
                If ChangePropertyValue(Of Boolean)(ItemModel.SendServiceRequestAndChangeEmail, value, "SendServiceRequestAndChangeEmail") Then
                    RaisePropertyChanged("SendServiceRequestAndChangeEmail")
                End If
                Me.PropertyModified(Of Boolean)("SendServiceRequestAndChangeEmail", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SendServiceRequestAndChangeEmail_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("SendServiceRequestAndChangeEmail", labelText) Then
                labelText = XperiosLanguage.GetLanguageString("SendServiceRequestAndChangeEmail", "Send Service Request And Change Email")
            End If
            Return labelText
        End Get
    End Property

    Public ReadOnly Property SendServiceRequestAndChangeEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SendServiceRequestAndChangeEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim currentViewMode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SendServiceRequestAndChangeEmail_ToolTip As String
        Get
            Dim toolTipText As String = UserDefinedToolTip("SendServiceRequestAndChangeEmail")
            If toolTipText = "" Then
                toolTipText = XperiosLanguage.GetLanguageString("SendServiceRequestAndChangeEmail_ToolTip", "Enter Send Service Request And Change Email")
            End If
            Return toolTipText
        End Get
    End Property

    <Tortenix.Xperios.Core.VSEditor("tblServiceType", "SendTransferEmail")>
    Public Property SendTransferEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.SendTransferEmail
            ElseIf Me.LKServiceTypeViewModel IsNot Nothing Then
                Return Me.LKServiceTypeViewModel.GetValue(Of Boolean)("SendTransferEmail")
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Boolean = ItemModel.SendTransferEmail
                If ChangePropertyValue(Of Boolean)(ItemModel.SendTransferEmail, value, "SendTransferEmail") Then
                    RaisePropertyChanged("SendTransferEmail")
                End If
                Me.PropertyModified(Of Boolean)("SendTransferEmail", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SendTransferEmail_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("SendTransferEmail", labelText) Then
                labelText = XperiosLanguage.GetLanguageString("SendTransferEmail", "Send Transfer Email")
            End If
            Return labelText
        End Get
    End Property

    Public ReadOnly Property SendTransferEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SendTransferEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim currentViewMode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SendTransferEmail_ToolTip As String
        Get
            Dim toolTipText As String = UserDefinedToolTip("SendTransferEmail")
            If toolTipText = "" Then
                toolTipText = XperiosLanguage.GetLanguageString("SendTransferEmail_ToolTip", "Enter Send Transfer Email")
            End If
            Return toolTipText
        End Get
    End Property

    <Tortenix.Xperios.Core.VSEditor("tblServiceType", "SendWithdrawalAndTransferToTeacherEmail")>
    Public Property SendWithdrawalAndTransferToTeacherEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.SendWithdrawalAndTransferToTeacherEmail
            ElseIf Me.LKServiceTypeViewModel IsNot Nothing Then
                Return Me.LKServiceTypeViewModel.GetValue(Of Boolean)("SendWithdrawalAndTransferToTeacherEmail")
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Boolean = ItemModel.SendWithdrawalAndTransferToTeacherEmail
                If ChangePropertyValue(Of Boolean)(ItemModel.SendWithdrawalAndTransferToTeacherEmail, value, "SendWithdrawalAndTransferToTeacherEmail") Then
                    RaisePropertyChanged("SendWithdrawalAndTransferToTeacherEmail")
                End If
                Me.PropertyModified(Of Boolean)("SendWithdrawalAndTransferToTeacherEmail", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SendWithdrawalAndTransferToTeacherEmail_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("SendWithdrawalAndTransferToTeacherEmail", labelText) Then
                labelText = XperiosLanguage.GetLanguageString("SendWithdrawalAndTransferToTeacherEmail", "Send Withdrawal And Transfer To Teacher Email")
            End If
            Return labelText
        End Get
    End Property

    Public ReadOnly Property SendWithdrawalAndTransferToTeacherEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SendWithdrawalAndTransferToTeacherEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim currentViewMode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SendWithdrawalAndTransferToTeacherEmail_ToolTip As String
        Get
            Dim toolTipText As String = UserDefinedToolTip("SendWithdrawalAndTransferToTeacherEmail")
            If toolTipText = "" Then
                toolTipText = XperiosLanguage.GetLanguageString("SendWithdrawalAndTransferToTeacherEmail_ToolTip", "Enter Send Withdrawal And Transfer To Teacher Email")
            End If
            Return toolTipText
        End Get
    End Property

    <Tortenix.Xperios.Core.VSEditor("tblServiceType", "SendWithdrawalEmail")>
    Public Property SendWithdrawalEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.SendWithdrawalEmail
            ElseIf Me.LKServiceTypeViewModel IsNot Nothing Then
                Return Me.LKServiceTypeViewModel.GetValue(Of Boolean)("SendWithdrawalEmail")
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Boolean = ItemModel.SendWithdrawalEmail
                If ChangePropertyValue(Of Boolean)(ItemModel.SendWithdrawalEmail, value, "SendWithdrawalEmail") Then
                    RaisePropertyChanged("SendWithdrawalEmail")
                End If
                Me.PropertyModified(Of Boolean)("SendWithdrawalEmail", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property SendWithdrawalEmail_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("SendWithdrawalEmail", labelText) Then
                labelText = XperiosLanguage.GetLanguageString("SendWithdrawalEmail", "Send Withdrawal Email")
            End If
            Return labelText
        End Get
    End Property

    Public ReadOnly Property SendWithdrawalEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SendWithdrawalEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim currentViewMode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SendWithdrawalEmail_ToolTip As String
        Get
            Dim toolTipText As String = UserDefinedToolTip("SendWithdrawalEmail")
            If toolTipText = "" Then
                toolTipText = XperiosLanguage.GetLanguageString("SendWithdrawalEmail_ToolTip", "Enter Send Withdrawal Email")
            End If
            Return toolTipText
        End Get
    End Property

    <Tortenix.Xperios.Core.VSEditor("tblServiceType", "ServiceType")>
    Public Property ServiceType As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ServiceType
            ElseIf Me.LKServiceTypeViewModel IsNot Nothing Then
                Return Me.LKServiceTypeViewModel.GetValue(Of Guid)("ID")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid = ItemModel.ServiceType
                If ChangePropertyValue(Of Guid)(ItemModel.ServiceType, value, "ServiceType") Then
                    RaisePropertyChanged("ServiceType")
                End If
                Me.PropertyModified(Of Guid)("ServiceType", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ServiceType_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("ServiceType", labelText) Then
                labelText = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return labelText
        End Get
    End Property

    Public ReadOnly Property ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim currentViewMode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ServiceType_ToolTip As String
        Get
            Dim toolTipText As String = UserDefinedToolTip("ServiceType")
            If toolTipText = "" Then
                toolTipText = XperiosLanguage.GetLanguageString("ServiceType_ToolTip", "Enter Service Type")
            End If
            Return toolTipText
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategory_Formatted As String
        Get
            Dim formattedText As String = ""
            If Not UserGetFormattedValue("ServiceTypeCategory", formattedText) Then
                Dim categories = Tortenix.Xperios.Core.CoreFunctions.GetEnumList(Of Tortenix.Xperios.Models.ServiceTypeModel.ServiceTypeCategoryEnum)()
                formattedText = categories.OrderBy(Function(x) x.Value).Where(Function(x) CInt(x.Key) = ServiceTypeCategory).FirstOrDefault().Value
            End If
            Return formattedText
        End Get
    End Property

    <Tortenix.Xperios.Core.VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public Property ServiceTypeCategory As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ServiceTypeCategory
            ElseIf Me.LKServiceTypeViewModel IsNot Nothing Then
                Return Me.LKServiceTypeViewModel.GetValue(Of Byte)("ServiceTypeCategory")
            Else
                Return 0
            End If
        End Get
        Set(value As Byte)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Byte = ItemModel.ServiceTypeCategory
                If ChangePropertyValue(Of Byte)(ItemModel.ServiceTypeCategory, value, "ServiceTypeCategory") Then
                    RaisePropertyChanged("ServiceTypeCategory")
                    RaisePropertyChanged("ServiceTypeCategory_Formatted")
                End If
                Me.PropertyModified(Of Byte)("ServiceTypeCategory", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ServiceTypeCategory_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("ServiceTypeCategory", labelText) Then
                labelText = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return labelText
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim currentViewMode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategory_CentreDirectTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceTypeCategory_CentreDirectTuition")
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

    Public ReadOnly Property ServiceTypeCategory_IndirectTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceTypeCategory_IndirectTuition")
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

    Public ReadOnly Property ServiceTypeCategory_Allowance_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceTypeCategory_Allowance")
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

    Public ReadOnly Property ServiceTypeCategory_Centre1to1Tuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceTypeCategory_Centre1to1Tuition")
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

    Public ReadOnly Property ServiceTypeCategory_School1to1Tuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceTypeCategory_School1to1Tuition")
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

    Public ReadOnly Property ServiceTypeCategory_Home1to1Tuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceTypeCategory_Home1to1Tuition")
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

    Public ReadOnly Property ServiceTypeCategory_ScheduledPurchases_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceTypeCategory_ScheduledPurchases")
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

    Public ReadOnly Property ServiceTypeCategory_ResourcePurchases_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceTypeCategory_ResourcePurchases")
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

    Public ReadOnly Property ServiceTypeCategory_Events_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceTypeCategory_Events")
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

    Public ReadOnly Property ServiceTypeCategory_SchoolDirectTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceTypeCategory_SchoolDirectTuition")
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

    Public ReadOnly Property ServiceTypeCategory_GroupMembership_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceTypeCategory_GroupMembership")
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

    Public ReadOnly Property ServiceTypeCategory_Auditions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceTypeCategory_Auditions")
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

    Public ReadOnly Property ServiceTypeCategory_PupilResourceHire_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceTypeCategory_PupilResourceHire")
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

    Public ReadOnly Property ServiceTypeCategory_ExamsSessions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceTypeCategory_ExamsSessions")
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

    Public ReadOnly Property ServiceTypeCategory_OrganisationResourceHire_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceTypeCategory_OrganisationResourceHire")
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

    Public ReadOnly Property ServiceTypeCategory_Study_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceTypeCategory_Study")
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

    Public ReadOnly Property ServiceTypeCategory_ToolTip As String
        Get
            Dim toolTipText As String = UserDefinedToolTip("ServiceTypeCategory")
            If toolTipText = "" Then
                toolTipText = XperiosLanguage.GetLanguageString("ServiceTypeCategory_ToolTip", "Select the type of Service this will be. Note once you have saved this record this value cannot be changed ")
            End If
            Return toolTipText
        End Get
    End Property

    <Tortenix.Xperios.Core.VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
    Public Property ServiceTypeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ServiceTypeDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ServiceTypeDsc
            ElseIf Me.LKServiceTypeViewModel IsNot Nothing Then
                Return Me.LKServiceTypeViewModel.GetValue(Of String)("ServiceTypeDsc")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.ServiceTypeDsc
                If ChangePropertyValue(Of String)(ItemModel.ServiceTypeDsc, value, "ServiceTypeDsc") Then
                    RaisePropertyChanged("ServiceTypeDsc")
                End If
                Me.PropertyModified(Of String)("ServiceTypeDsc", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ServiceTypeDsc_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("ServiceTypeDsc", labelText) Then
                labelText = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
            End If
            Return labelText
        End Get
    End Property

    Public ReadOnly Property ServiceTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If ServiceTypeDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ServiceTypeDsc_ToolTip As String
        Get
            Dim toolTipText As String = UserDefinedToolTip("ServiceTypeDsc")
            If toolTipText = "" Then
                toolTipText = XperiosLanguage.GetLanguageString("ServiceTypeDsc_ToolTip", "Enter Service Type")
            End If
            Return toolTipText
        End Get
    End Property

    <Tortenix.Xperios.Core.VSEditor("tblServiceType", "ServiceTypeFullDsc", MaxLength:=10000)>
    Public Property ServiceTypeFullDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ServiceTypeFullDsc Value)"
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ServiceTypeFullDsc
            ElseIf Me.LKServiceTypeViewModel IsNot Nothing Then
                Return Me.LKServiceTypeViewModel.GetValue(Of String)("ServiceTypeFullDsc")
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            If value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim oldValue As String = ItemModel.ServiceTypeFullDsc
                If ChangePropertyValue(Of String)(ItemModel.ServiceTypeFullDsc, value, "ServiceTypeFullDsc") Then
                    RaisePropertyChanged("ServiceTypeFullDsc")
                End If
                Me.PropertyModified(Of String)("ServiceTypeFullDsc", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ServiceTypeFullDsc_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("ServiceTypeFullDsc", labelText) Then
                labelText = XperiosLanguage.GetLanguageString("ServiceTypeFullDsc", "Service Type Full")
            End If
            Return labelText
        End Get
    End Property

    Public ReadOnly Property ServiceTypeFullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceTypeFullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = 0 Then
                        If ServiceTypeFullDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
End Class
