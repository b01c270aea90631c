Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class ApplicationLineViewModel
    <VSEditorAttribute("tblServiceType", "UseGenericEmailForSLA")>
    Public ReadOnly Property ServiceType_UseGenericEmailForSLA As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Return If(ServiceType_ServiceTypeLK Is Nothing, Nothing, ServiceType_ServiceTypeLK.UseGenericEmailForSLA)
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_UseGenericEmailForSLA_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc(NameOf(ServiceType_UseGenericEmailForSLA), LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("UseGenericEmailForSLA", "Use Generic Email For SLA")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_UseGenericEmailForSLA_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_UseGenericEmailForSLA))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    Dim OldViewMode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditorAttribute("tblServiceType", "SLASignRequestSubject", MaxLength:=200)>
    Public ReadOnly Property ServiceType_SLASignRequestSubject As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(SLASignRequestSubject Value)"
            Else
                Return If(ServiceType_ServiceTypeLK Is Nothing, Nothing, ServiceType_ServiceTypeLK.SLASignRequestSubject)
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_SLASignRequestSubject_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc(NameOf(ServiceType_SLASignRequestSubject), LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("SLASignRequestSubject", "SLASign Request Subject")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_SLASignRequestSubject_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_SLASignRequestSubject))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = ViewModeEnum.AutoSearch Then
                        ' VB's = treats Nothing and "" as equal, so a missing service type and
                        ' an empty subject line both hide the field in AutoSearch.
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
    <VSEditorAttribute("tblServiceType", "SLASignRequestReminderPeriod")>
    Public ReadOnly Property ServiceType_SLASignRequestReminderPeriod As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                ' Inside If, Nothing converts to the property type. Here it becomes 0, so a
                ' missing service type and a stored period of 0 read the same.
                Return If(ServiceType_ServiceTypeLK Is Nothing, Nothing, ServiceType_ServiceTypeLK.SLASignRequestReminderPeriod)
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_SLASignRequestReminderPeriod_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc(NameOf(ServiceType_SLASignRequestReminderPeriod), LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("SLASignRequestReminderPeriod", "SLASign Request Reminder Period")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ServiceType_SLASignRequestReminderPeriod_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_SLASignRequestReminderPeriod))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.UseDefault
                    If Me.ViewMode = ViewModeEnum.AutoSearch Then
                        ' A missing service type turns into 0 in
                        ' ServiceType_SLASignRequestReminderPeriod. In AutoSearch, a stored
                        ' period of 0 and a missing service type therefore both hide the
                        ' field.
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
