' Lines of another version moved out of TuitionApplicantViewModel.38.2.vb (out of the build, see the vbproj)

Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.Models
Imports Tortenix.Xperios.Models
Imports Tortenix.Core
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel

    <VSEditor("tblServiceType", "UseGenericEmailForSLA")>
    Public ReadOnly Property ServiceType_UseGenericEmailForSLA() As System.Boolean
        Get
            ' Design mode returns fixed placeholder values so the designer can render without
            ' a resolved lookup. The runtime path below never sees them.
            If Bootstrapper.IsDesignMode = True Then Return False
            Dim l As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            ' With no service type resolved, the flag reads False rather than raising an
            ' error.
            If l Is Nothing Then Return False

            Return l.UseGenericEmailForSLA
        End Get
    End Property
    Public ReadOnly Property ServiceType_UseGenericEmailForSLA_Label() As String
        Get
            Dim label As String = ""
            ' UserGetLabelDsc fills label through its second argument and returns False when
            ' no user label exists. Only then does the language-string lookup run, with the
            ' quoted English text as its fallback.
            If (Me.UserGetLabelDsc("ServiceType_UseGenericEmailForSLA", label)) = False Then
                label = XperiosLanguage.GetLanguageString("UseGenericEmailForSLA", "Use Generic Email For SLA")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property ServiceType_UseGenericEmailForSLA_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_UseGenericEmailForSLA")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' Both branches return True, so under UseDefault this field shows in every
                    ' view mode, including when the value is False or no service type is
                    ' resolved.
                    Select Case Me.ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.DisplayDetails
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblServiceType", "SLASignRequestSubject", MaxLength:=200)>
    Public ReadOnly Property ServiceType_SLASignRequestSubject() As System.String
        Get
            ' The placeholder appears only in design mode; at runtime a missing lookup gives
            ' Nothing.
            If Bootstrapper.IsDesignMode = True Then Return "(SLASignRequestSubject Value)"
            Dim l As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If l Is Nothing Then Return Nothing

            Return l.SLASignRequestSubject
        End Get
    End Property
    Public ReadOnly Property ServiceType_SLASignRequestSubject_Label() As String
        Get
            Dim label As String = ""
            If (Me.UserGetLabelDsc("ServiceType_SLASignRequestSubject", label)) = False Then
                ' The user-label key is the full property-style name, while the language key
                ' omits the ServiceType_ prefix.
                label = XperiosLanguage.GetLanguageString("SLASignRequestSubject", "SLASign Request Subject")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property ServiceType_SLASignRequestSubject_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SLASignRequestSubject")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        ' VB string = treats Nothing as equal to "", so in Display mode this
                        ' hides both an empty subject and a missing service-type lookup.
                        If ServiceType_SLASignRequestSubject = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblServiceType", "SLASignRequestReminderPeriod")>
    Public ReadOnly Property ServiceType_SLASignRequestReminderPeriod() As System.Int32
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            Dim l As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            ' With no service-type lookup the period reads 0, the same as a stored zero. The
            ' Display-mode rule below then hides it either way.
            If l Is Nothing Then Return 0

            Return l.SLASignRequestReminderPeriod
        End Get
    End Property
    Public ReadOnly Property ServiceType_SLASignRequestReminderPeriod_Label() As String
        Get
            Dim label As String = ""
            If (Me.UserGetLabelDsc("ServiceType_SLASignRequestReminderPeriod", label)) = False Then
                label = XperiosLanguage.GetLanguageString("SLASignRequestReminderPeriod", "SLASign Request Reminder Period")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property ServiceType_SLASignRequestReminderPeriod_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SLASignRequestReminderPeriod")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysHidden
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Display Then
                        ' A zero period is hidden only in Display mode; edit modes still show
                        ' it so it can be entered.
                        If ServiceType_SLASignRequestReminderPeriod = 0 Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

End Class
