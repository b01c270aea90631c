Imports System.Globalization.CultureInfo
Imports System.Resources
Imports System.Threading.Thread
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Zendevio.ViewModels

Partial Public Class StudyMemberViewModel
    <Tortenix.Core.VSEditor("tblAuditionApplicant", "AuditionTimeSlot")>
    Public ReadOnly Property AuditionApplicant_AuditionTimeSlot As Nullable(Of Guid)
        Get
            Dim bRet As Nullable(Of Guid)
            Dim auditiontableValue As LKAuditionApplicantViewModel
            ' In design mode a fixed placeholder is returned before any lookup is read, so the
            ' designer never reaches data.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            auditiontableValue = Me.AuditionApplicant_AuditionApplicantLK
            If auditiontableValue Is Nothing Then
                ' On a Nullable(Of Guid), Nothing means no value. The visibility rule below
                ' relies on this to hide the field in Details.
                bRet = Nothing
            Else
                bRet = auditiontableValue.AuditionTimeSlot
            End If
            Return bRet
        End Get
    End Property 'AuditionApplicant_AuditionTimeSlot
    Public ReadOnly Property AuditionApplicant_AuditionTimeSlot_Label As String
        Get
            Dim bRet = ""
            ' The override hook is tried first. Only when it answers False is the label looked
            ' up by key, with the English text as the fallback.
            If Not UserGetLabelDsc("AuditionApplicant_AuditionTimeSlot", bRet) Then
                bRet = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("AuditionTimeSlot", "Audition Time Slot")
            End If
            Return bRet
        End Get
    End Property 'AuditionApplicant_AuditionTimeSlot_Label
    Public ReadOnly Property AuditionApplicant_AuditionTimeSlot_Visible As Boolean
        Get
            Dim bRet As Boolean
            ' HideCondition and ShowCondition from the override hook take priority over
            ' everything else. DefaultLogic falls through to the view-mode rule, and any other
            ' value hides the field.
            Dim CheckVisible As Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("AuditionApplicant_AuditionTimeSlot")
            Select Case CheckVisible
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.HideCondition
                    bRet = False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.ShowCondition
                    bRet = True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.DefaultLogic
                    Select Case Me.ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Details
                            ' Return False If no Audition Date entered (None)
                            If Not Me.AuditionApplicant_AuditionTimeSlot.HasValue Then
                                bRet = False
                            Else
                                bRet = True
                            End If
                        ' Outside Details the field is shown even when it has no value.
                        Case Else
                            bRet = True
                    End Select
                ' Any visibility value other than the three handled above hides the field.
                Case Else
                    bRet = False
            End Select
            Return bRet
        End Get
    End Property 'AuditionApplicant_AuditionTimeSlot_Visible

End Class
