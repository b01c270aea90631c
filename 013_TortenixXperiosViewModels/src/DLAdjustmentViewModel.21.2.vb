' Exposes read-only service-type settings on the DL adjustment viewmodel, each taken from the
' ServiceType_ServiceTypeLK lookup viewmodel rather than stored here. Each setting has a value
' getter and a matching _Label getter, and most also have a _Visible getter. Value getters return
' fixed placeholders in design mode and False, 0 or Nothing when no lookup is available. Labels
' prefer a user-defined description and fall back to a language string with an English default.
' Visibility getters map the user-code visibility result, and two of them also call their value
' getter, so they depend on the lookup too.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' A viewmodel for DL Adjustments
''' </summary>
Partial Public Class DLAdjustmentViewModel

    ''' <summary>
    ''' Visibility keyed by "ServiceType_ProgressPupils": Hidden gives False, while Visible and
    ''' UseDefault give True. There is no matching value or label getter for this key here.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPupils_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPupils")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    result = True
                ' Any other visibility result hides the field, so an unrecognised enum value errs
                ' towards hiding.
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The VSEditor attribute ties the property to the ProgressPupilsAutomatically column of
    ''' tblServiceType. The property is read-only, so the value can only change through the lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressPupilsAutomatically")>
    Public ReadOnly Property ServiceType_ProgressPupilsAutomatically As Boolean
        Get
            Dim result As Boolean
            ' In design mode the getter returns a fixed value without touching the lookup.
            If Bootstrapper.IsDesignMode Then
                result = False
            Else
                ' The lookup is read once into a local, so the null check and the property read
                ' use the same instance.
                Dim lookup As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If lookup Is Nothing Then
                    ' With no service type lookup the flag reads as False, the same as a lookup
                    ' whose flag is off.
                    result = False
                Else
                    result = lookup.ProgressPupilsAutomatically
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Label for the checkbox. UserGetLabelDsc is tried first; only when it returns False is the
    ''' language string keyed "ProgressPupilsAutomatically" used, with the English text as its
    ''' default.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPupilsAutomatically_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_ProgressPupilsAutomatically", result) Then
                result = XperiosLanguage.GetLanguageString("ProgressPupilsAutomatically", "Progress Pupils Automatically")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressPupilsAutomatically_Visible As Boolean
        Get
            Dim result As Boolean
            ' Same mapping as the other plain visibility getters: only Visible and UseDefault show
            ' the field.
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPupilsAutomatically")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Integer setting. Design mode yields 1, and a missing lookup yields 0.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressPupilsReminderPeriod")>
    Public ReadOnly Property ServiceType_ProgressPupilsReminderPeriod As Integer
        Get
            Dim result As Integer
            If Bootstrapper.IsDesignMode Then
                result = 1
            Else
                Dim lookup As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If lookup Is Nothing Then
                    ' A missing lookup reads as 0, which the matching _Visible getter treats like
                    ' an unset period.
                    result = 0
                Else
                    result = lookup.ProgressPupilsReminderPeriod
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressPupilsReminderPeriod_Label As String
        Get
            Dim result As String = ""
            ' A user-defined label wins; otherwise the language string keyed
            ' "ProgressPupilsReminderPeriod" is used.
            If Not Me.UserGetLabelDsc("ServiceType_ProgressPupilsReminderPeriod", result) Then
                result = XperiosLanguage.GetLanguageString("ProgressPupilsReminderPeriod", "Progress Pupils Reminder Period")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Unlike the plain visibility getters, UseDefault here depends on the view mode and the value.
    ''' In View mode a period of 0 hides the field; in any other mode it is always shown.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPupilsReminderPeriod_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPupilsReminderPeriod")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' Worked cases: View mode with period 0 gives False, including when there is
                    ' no lookup. View mode with period 7 gives True. A non-View mode with period 0
                    ' gives True.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' This calls the value getter, so in design mode the period is 1 and the
                        ' field stays visible.
                        If ServiceType_ProgressPupilsReminderPeriod = 0 Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Byte setting. Design mode yields 1, and a missing lookup yields 0, the same defaults as the
    ''' Integer period.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressPupilsTimeLimit")>
    Public ReadOnly Property ServiceType_ProgressPupilsTimeLimit As Byte
        Get
            Dim result As Byte
            If Bootstrapper.IsDesignMode Then
                result = 1
            Else
                Dim lookup As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If lookup Is Nothing Then
                    result = 0
                Else
                    result = lookup.ProgressPupilsTimeLimit
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The label falls back to the language string keyed "ProgressPupilsTimeLimit" when no user
    ''' label exists.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPupilsTimeLimit_Label As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_ProgressPupilsTimeLimit", result) Then
                result = XperiosLanguage.GetLanguageString("ProgressPupilsTimeLimit", "Progress Pupils Time Limit")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressPupilsTimeLimit_Visible As Boolean
        Get
            Dim result As Boolean
            ' Plain mapping: Hidden and unknown results hide the field, while Visible and
            ' UseDefault show it even when the limit is 0.
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPupilsTimeLimit")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag mapped to the ShowSLAsByTerm column. It is False in design mode and when the
    ''' lookup is missing.
    ''' </summary>
    <VSEditor("tblServiceType", "ShowSLAsByTerm")>
    Public ReadOnly Property ServiceType_ShowSLAsByTerm As Boolean
        Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            Else
                Dim lookup As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If lookup Is Nothing Then
                    result = False
                Else
                    result = lookup.ShowSLAsByTerm
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_ShowSLAsByTerm_Label As String
        Get
            Dim result As String = ""
            ' A user-defined label takes precedence over the language string keyed
            ' "ShowSLAsByTerm".
            If Not Me.UserGetLabelDsc("ServiceType_ShowSLAsByTerm", result) Then
                result = XperiosLanguage.GetLanguageString("ShowSLAsByTerm", "Show SLAs By Term")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_ShowSLAsByTerm_Visible As Boolean
        Get
            Dim result As Boolean
            ' UseDefault shows the field regardless of the flag's value or the view mode.
            Select Case UserCodeCheckVisibility("ServiceType_ShowSLAsByTerm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property




















    ''' <summary>
    ''' Boolean flag mapped to the ProgressPupilsDiscountsReApply column. Both design mode and a
    ''' missing lookup give False.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressPupilsDiscountsReApply")>
    Public ReadOnly Property ServiceType_ProgressPupilsDiscountsReApply As Boolean
        Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            Else
                Dim lookup As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If lookup Is Nothing Then
                    result = False
                Else
                    result = lookup.ProgressPupilsDiscountsReApply
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressPupilsDiscountsReApply_Label As String
        Get
            Dim result As String = ""
            ' The English fallback text is used only when both the user label and the language
            ' lookup supply nothing else.
            If Not Me.UserGetLabelDsc("ServiceType_ProgressPupilsDiscountsReApply", result) Then
                result = XperiosLanguage.GetLanguageString("ProgressPupilsDiscountsReApply", "Progress Pupils Discounts Re Apply")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressPupilsDiscountsReApply_Visible As Boolean
        Get
            Dim result As Boolean
            ' Plain visibility mapping; the flag's value does not affect whether it is shown.
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPupilsDiscountsReApply")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property













    ''' <summary>
    ''' Boolean flag mapped to the UseGenericEmailForSLA column. It is False in design mode or
    ''' without a lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "UseGenericEmailForSLA")>
    Public ReadOnly Property ServiceType_UseGenericEmailForSLA As Boolean
        Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            Else
                Dim lookup As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If lookup Is Nothing Then
                    result = False
                Else
                    result = lookup.UseGenericEmailForSLA
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_UseGenericEmailForSLA_Label As String
        Get
            Dim result As String = ""
            ' A user label is tried first, then the language string keyed "UseGenericEmailForSLA".
            If Not Me.UserGetLabelDsc("ServiceType_UseGenericEmailForSLA", result) Then
                result = XperiosLanguage.GetLanguageString("UseGenericEmailForSLA", "Use Generic Email For SLA")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_UseGenericEmailForSLA_Visible As Boolean
        Get
            Dim result As Boolean
            ' Plain visibility mapping: only Hidden or an unrecognised result hides the field.
            Select Case UserCodeCheckVisibility("ServiceType_UseGenericEmailForSLA")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' String setting whose editor metadata declares MaxLength 200. The getter itself does not
    ''' truncate what the lookup returns.
    ''' </summary>
    <VSEditor("tblServiceType", "SLASignRequestSubject", MaxLength:=200)>
    Public ReadOnly Property ServiceType_SLASignRequestSubject As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                ' The design-mode placeholder gives designers visible sample text in place of the
                ' real subject.
                result = "(SLASignRequestSubject Value)"
            Else
                Dim lookup As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If lookup Is Nothing Then
                    ' A missing lookup yields Nothing rather than an empty string; callers
                    ' comparing with = still treat it as empty.
                    result = Nothing
                Else
                    result = lookup.SLASignRequestSubject
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_SLASignRequestSubject_Label As String
        Get
            Dim result As String = ""
            ' A user label is tried first, then the language string keyed "SLASignRequestSubject".
            If Not Me.UserGetLabelDsc("ServiceType_SLASignRequestSubject", result) Then
                result = XperiosLanguage.GetLanguageString("SLASignRequestSubject", "SLASign Request Subject")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' In View mode, UseDefault hides an empty subject; in other modes the field is always shown so
    ''' it can be filled in.
    ''' </summary>
    Public ReadOnly Property ServiceType_SLASignRequestSubject_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ServiceType_SLASignRequestSubject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Visual Basic string = treats Nothing as "", so both a missing lookup and
                        ' an empty subject hide the field in View mode. "Please sign" keeps it
                        ' visible, and in design mode the placeholder text keeps it visible.
                        If ServiceType_SLASignRequestSubject = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Integer setting. Design mode yields 1, and a missing lookup yields 0, matching the progress
    ''' reminder period.
    ''' </summary>
    <VSEditor("tblServiceType", "SLASignRequestReminderPeriod")>
    Public ReadOnly Property ServiceType_SLASignRequestReminderPeriod As Integer
        Get
            Dim result As Integer
            If Bootstrapper.IsDesignMode Then
                result = 1
            Else
                Dim lookup As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If lookup Is Nothing Then
                    result = 0
                Else
                    result = lookup.SLASignRequestReminderPeriod
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_SLASignRequestReminderPeriod_Label As String
        Get
            Dim result As String = ""
            ' A user-defined label is used when present; otherwise the language string keyed
            ' "SLASignRequestReminderPeriod" is used.
            If Not Me.UserGetLabelDsc("ServiceType_SLASignRequestReminderPeriod", result) Then
                result = XperiosLanguage.GetLanguageString("SLASignRequestReminderPeriod", "SLASign Request Reminder Period")
            End If
            Return result
        End Get
    End Property

End Class
