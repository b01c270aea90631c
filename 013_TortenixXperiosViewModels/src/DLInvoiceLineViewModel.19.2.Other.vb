Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLInvoiceLineViewModel
    <VSEditor("tblServiceType", "ProgressPupilsDiscountsReApply")>
    Public ReadOnly Property ServiceType_ProgressPupilsDiscountsReApply As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return If(ServiceType_ServiceTypeLK?.ProgressPupilsDiscountsReApply, False)
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressPupilsDiscountsReApply_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ServiceType_ProgressPupilsDiscountsReApply", result) Then Return result
            Return XperiosLanguage.GetLanguageString("ProgressPupilsDiscountsReApply", "Progress Pupils Discounts Re Apply")
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressPupilsDiscountsReApply_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPupilsDiscountsReApply")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAsInEditor
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDependsOnMode
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property





    <VSEditor("tblServiceType", "UseGenericEmailForSLA")>
    Public ReadOnly Property ServiceType_UseGenericEmailForSLA As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return If(ServiceType_ServiceTypeLK?.UseGenericEmailForSLA, False)
        End Get
    End Property
    Public ReadOnly Property ServiceType_UseGenericEmailForSLA_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ServiceType_UseGenericEmailForSLA", result) Then Return result
            Return XperiosLanguage.GetLanguageString("UseGenericEmailForSLA", "Use Generic Email For SLA")
        End Get
    End Property

    Public ReadOnly Property ServiceType_UseGenericEmailForSLA_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_UseGenericEmailForSLA")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAsInEditor
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDependsOnMode
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblServiceType", "SLASignRequestSubject", MaxLength:=200)>
    Public ReadOnly Property ServiceType_SLASignRequestSubject As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SLASignRequestSubject Value)"
            Return ServiceType_ServiceTypeLK?.SLASignRequestSubject
        End Get
    End Property

    Public ReadOnly Property ServiceType_SLASignRequestSubject_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ServiceType_SLASignRequestSubject", result) Then Return result
            Return XperiosLanguage.GetLanguageString("SLASignRequestSubject", "SLASign Request Subject")
        End Get
    End Property

    Public ReadOnly Property ServiceType_SLASignRequestSubject_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SLASignRequestSubject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAsInEditor
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDependsOnMode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' VB string "=" treats Nothing as equal to "", so both a null and an
                            ' empty subject hide the field in edit mode.
                            If ServiceType_SLASignRequestSubject = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblServiceType", "SLASignRequestReminderPeriod")>
    Public ReadOnly Property ServiceType_SLASignRequestReminderPeriod As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return If(ServiceType_ServiceTypeLK?.SLASignRequestReminderPeriod, 0)
        End Get
    End Property
    Public ReadOnly Property ServiceType_SLASignRequestReminderPeriod_Label As String
        Get
            Dim result As String = ""
            If UserGetLabelDsc("ServiceType_SLASignRequestReminderPeriod", result) Then Return result
            Return XperiosLanguage.GetLanguageString("SLASignRequestReminderPeriod", "SLASign Request Reminder Period")
        End Get
    End Property

    Public ReadOnly Property ServiceType_SLASignRequestReminderPeriod_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SLASignRequestReminderPeriod")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleAsInEditor
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDependsOnMode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' Zero counts as unset here. The null fallback above is also 0, so a
                            ' missing service type hides the field in edit mode too.
                            If ServiceType_SLASignRequestReminderPeriod = 0 Then Return False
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
