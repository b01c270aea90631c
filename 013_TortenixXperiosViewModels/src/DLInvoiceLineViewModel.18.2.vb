' Exposes a set of service-type settings as read-only view-model properties, each paired with a
' _Label and a _Visible property. Outside design mode, each value property reads its setting from
' the ServiceType_ServiceTypeLK lookup object. Each label lets UserGetLabelDsc supply the text
' first and falls back to XperiosLanguage. Each visibility check asks UserCodeCheckVisibility
' first and falls back to rules based on ViewMode. The lookup object and ViewMode are the only
' state these properties share.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLInvoiceLineViewModel
#Region "Designer Visible Properties"
    ''' <summary>
    ''' The VSEditor attribute ties this property to the ProgressPupils column of tblServiceType.
    ''' The same ServiceType_ProgressPupils name is the key passed to the label and visibility hooks
    ''' below.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressPupils")>
    Public ReadOnly Property ServiceType_ProgressPupils As Boolean
        Get
            ' In design mode a fixed default is returned and the lookup object is never touched.
            If Bootstrapper.IsDesignMode = True Then Return False
            ' The null-conditional read means a missing lookup object does not raise
            ' NullReferenceException on this member access.
            Return (ServiceType_ServiceTypeLK?.ProgressPupils)
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressPupils_Label As String
        Get
            Dim vLabel = ""
            ' The user hook gets the first chance, keyed by the full property name. Only when it
            ' returns False is the text looked up by the bare setting name, with the English
            ' phrase passed as the second argument.
            If UserGetLabelDsc("ServiceType_ProgressPupils", vLabel) = False Then vLabel = XperiosLanguage.GetLanguageString("ProgressPupils", "Progress Pupils")
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressPupils_Visible As Boolean
        Get
            ' A user-code result of False or True decides visibility outright. Any other result
            ' falls through to the view-mode rules.
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPupils")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case Else
                    ' This inner Select has only a Case Else, so every view mode shows the field.
                    ' Only user code can hide it.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
    <VSEditor("tblServiceType", "ProgressPupilsAutomatically")>
    Public ReadOnly Property ServiceType_ProgressPupilsAutomatically As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            ' Reads the automatic-progression flag from the same lookup object as ProgressPupils.
            Return (ServiceType_ServiceTypeLK?.ProgressPupilsAutomatically)
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressPupilsAutomatically_Label As String
        Get
            Dim vLabel = ""
            If UserGetLabelDsc("ServiceType_ProgressPupilsAutomatically", vLabel) = False Then vLabel = XperiosLanguage.GetLanguageString("ProgressPupilsAutomatically", "Progress Pupils Automatically")
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressPupilsAutomatically_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPupilsAutomatically")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case Else
                    ' As with ProgressPupils, no view mode hides this field unless user code
                    ' returns False.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
    <VSEditor("tblServiceType", "ProgressPupilsReminderPeriod")>
    Public ReadOnly Property ServiceType_ProgressPupilsReminderPeriod As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            Return (ServiceType_ServiceTypeLK?.ProgressPupilsReminderPeriod)
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressPupilsReminderPeriod_Label As String
        Get
            Dim vLabel = ""
            If UserGetLabelDsc("ServiceType_ProgressPupilsReminderPeriod", vLabel) = False Then vLabel = XperiosLanguage.GetLanguageString("ProgressPupilsReminderPeriod", "Progress Pupils Reminder Period")
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressPupilsReminderPeriod_Visible As Boolean
        Get
            ' Same override order as the other settings, but here the fallback depends on the view
            ' mode.
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPupilsReminderPeriod")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case Else
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum._NewData
                            ' Zero counts as not set here, so a reminder period of 0 hides the
                            ' field while new data is entered. The design-time value of 1 keeps
                            ' the field visible in the designer.
                            If ServiceType_ProgressPupilsReminderPeriod = 0 Then
                                Return False
                            End If
                            Return True
                        Case Else
                            ' In any mode other than new data, the field shows whatever the period
                            ' is.
                            Return True
                    End Select
            End Select
        End Get
    End Property
    <VSEditor("tblServiceType", "ProgressPupilsTimeLimit")>
    Public ReadOnly Property ServiceType_ProgressPupilsTimeLimit As Byte
        Get
            ' A Byte holds 0 to 255. Unlike the reminder period, this setting has no new-data
            ' check, so 0 still shows.
            If Bootstrapper.IsDesignMode = True Then Return 1
            ' The time limit comes from the same lookup object as the other settings.
            Return (ServiceType_ServiceTypeLK?.ProgressPupilsTimeLimit)
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressPupilsTimeLimit_Label As String
        Get
            Dim vLabel = ""
            If UserGetLabelDsc("ServiceType_ProgressPupilsTimeLimit", vLabel) = False Then vLabel = XperiosLanguage.GetLanguageString("ProgressPupilsTimeLimit", "Progress Pupils Time Limit")
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressPupilsTimeLimit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPupilsTimeLimit")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case Else
                    ' No view-mode case exists here, so a time limit of 0 or any other value stays
                    ' visible.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
    <VSEditor("tblServiceType", "ShowSLAsByTerm")>
    Public ReadOnly Property ServiceType_ShowSLAsByTerm As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False
            Return (ServiceType_ServiceTypeLK?.ShowSLAsByTerm)
        End Get
    End Property
    Public ReadOnly Property ServiceType_ShowSLAsByTerm_Label As String
        Get
            Dim vLabel = ""
            ' The language key is ShowSLAsByTerm with the default text "Show SLAs By Term". A
            ' label that UserGetLabelDsc returns under ServiceType_ShowSLAsByTerm takes
            ' precedence.
            If UserGetLabelDsc("ServiceType_ShowSLAsByTerm", vLabel) = False Then vLabel = XperiosLanguage.GetLanguageString("ShowSLAsByTerm", "Show SLAs By Term")
            Return vLabel
        End Get
    End Property
    Public ReadOnly Property ServiceType_ShowSLAsByTerm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ShowSLAsByTerm")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.[False]
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.[True]
                    Return True
                Case Else
                    Select Case ViewMode
                        ' This field is hidden only when the user-code check returns False.
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
#End Region
End Class
