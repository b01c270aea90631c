Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class HireViewModel
    <VSEditor("tblServiceType", "UseGenericEmailForSLA")> _
    Public ReadOnly Property ServiceType_UseGenericEmailForSLA As Boolean
        Get
            ' At design time a fixed value is returned, so the designer never reaches the
            ' lookup.
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim lk = Me.ServiceType_ServiceTypeLK
            ' A missing service type reads as False, which cannot be told apart from a real
            ' False.
            If lk Is Nothing Then Return False
            Return lk.UseGenericEmailForSLA
        End Get
    End Property
    Public ReadOnly Property ServiceType_UseGenericEmailForSLA_Label() As String
        Get
            Dim sLabelDsc As String = ""
            ' A label from user code wins. Otherwise the text comes from XperiosLanguage for
            ' this key, with the given default.
            If Me.UserGetLabelDsc("ServiceType_UseGenericEmailForSLA", sLabelDsc) Then
                Return sLabelDsc
            Else
                Return XperiosLanguage.GetLanguageString("UseGenericEmailForSLA", "Use Generic Email For SLA")
            End If
        End Get
    End Property
    ''' <summary>
    ''' A Boolean has no empty state, so on Default it is shown in every view mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_UseGenericEmailForSLA_Visible() As Boolean
        Get
            ' User code may force the field hidden or shown. Only the Default answer lets the
            ' view mode decide, and any other answer hides the field.
            Select Case Me.UserCodeCheckVisibility("ServiceType_UseGenericEmailForSLA")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Dim newMode = Me.ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "SLASignRequestSubject", MaxLength:=200)> _
    Public ReadOnly Property ServiceType_SLASignRequestSubject As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(SLASignRequestSubject Value)"
            End If
            Dim lk = Me.ServiceType_ServiceTypeLK
            ' A missing service type gives Nothing here, not "". Only the design-time branch
            ' always returns text.
            If lk Is Nothing Then Return Nothing
            Return lk.SLASignRequestSubject
        End Get
    End Property
    Public ReadOnly Property ServiceType_SLASignRequestSubject_Label() As String
        Get
            Dim sLabelDsc As String = ""
            If Me.UserGetLabelDsc("ServiceType_SLASignRequestSubject", sLabelDsc) Then
                Return sLabelDsc
            Else
                Return XperiosLanguage.GetLanguageString("SLASignRequestSubject", "SLASign Request Subject")
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_SLASignRequestSubject_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_SLASignRequestSubject")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Dim newMode = Me.ViewMode
                    ' In View mode an empty value is hidden; in any other mode the field is
                    ' shown even when empty.
                    If newMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In Visual Basic a Nothing string compares equal to "", so both a
                        ' missing service type and an empty subject hide the field in View
                        ' mode.
                        If ServiceType_SLASignRequestSubject = "" Then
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

    <VSEditor("tblServiceType", "SLASignRequestReminderPeriod")> _
    Public ReadOnly Property ServiceType_SLASignRequestReminderPeriod As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Dim lk = Me.ServiceType_ServiceTypeLK
            ' Return Nothing in an Integer property gives 0, so a missing service type reads
            ' as a period of 0.
            If lk Is Nothing Then Return Nothing
            Return lk.SLASignRequestReminderPeriod
        End Get
    End Property
    Public ReadOnly Property ServiceType_SLASignRequestReminderPeriod_Label() As String
        Get
            Dim sLabelDsc As String = ""
            If Me.UserGetLabelDsc("ServiceType_SLASignRequestReminderPeriod", sLabelDsc) Then
                Return sLabelDsc
            Else
                Return XperiosLanguage.GetLanguageString("SLASignRequestReminderPeriod", "SLASign Request Reminder Period")
            End If
        End Get
    End Property
    Public ReadOnly Property ServiceType_SLASignRequestReminderPeriod_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_SLASignRequestReminderPeriod")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Dim newMode = Me.ViewMode
                    If newMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Zero counts as empty here, so a real period of 0 and a missing
                        ' service type are both hidden in View mode.
                        If ServiceType_SLASignRequestReminderPeriod = 0 Then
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
