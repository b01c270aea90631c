Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class GroupMemberViewModel
  <VSEditor("tblAuditionApplicant", "AuditionTimeSlot")>
        Public ReadOnly Property AuditionApplicant_AuditionTimeSlot As Guid?
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LK = Me.AuditionApplicant_AuditionApplicantLK
            If IsNothing(LK) Then Return Nothing
            Return LK.AuditionTimeSlot
        End Get
    End Property
    

    Public ReadOnly Property AuditionApplicant_AuditionTimeSlot_Label As String
        Get
            Dim sOut As String = ""
            If Not UserGetLabelDsc("AuditionApplicant_AuditionTimeSlot", sOut) Then
                sOut = XperiosLanguage.GetLanguageString("AuditionTimeSlot", "Audition Time Slot")
            End If
            Return sOut
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_AuditionTimeSlot_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_AuditionTimeSlot")
                Case TortenixCoreEnums.CheckVisibilityEnum.DEFAULT_HIDE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.DEFAULT_SHOW
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DEFAULT_SHOW_HIDE_FROM_ZERO
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' An unassigned slot and a missing lookup row look the same to this
                            ' test.
                            If Not (AuditionApplicant_AuditionTimeSlot.HasValue) Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get

    End Property
End Class
