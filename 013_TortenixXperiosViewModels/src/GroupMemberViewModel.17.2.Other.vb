Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class GroupMemberViewModel
#Region "Accessors: InviteAuditionApplicant.tblAuditionApplicant.AuditionTimeSlot"

  <VSEditor("tblAuditionApplicant", "AuditionTimeSlot")>
  Public ReadOnly Property InviteAuditionApplicant_AuditionTimeSlot As Guid?
    Get
      If Bootstrapper.IsDesignMode Then
        Return New Guid("00000000-0000-0000-0000-000000000000")
      End If
      Return Me.InviteAuditionApplicant_AuditionApplicantLK?.AuditionTimeSlot
    End Get
  End Property

  Public ReadOnly Property InviteAuditionApplicant_AuditionTimeSlot_Label As String
    Get
      Dim strResult As String = ""
      If Not Me.UserGetLabelDsc("InviteAuditionApplicant_AuditionTimeSlot", strResult) Then
        strResult = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("AuditionTimeSlot", "Audition Time Slot")
      End If
      Return strResult
    End Get
  End Property

  Public ReadOnly Property InviteAuditionApplicant_AuditionTimeSlot_Visible As Boolean
    Get
      Select Case Me.UserCodeCheckVisibility("InviteAuditionApplicant_AuditionTimeSlot")
        Case TortenixCoreEnums.CheckVisibilityEnum.No
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Yes
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Auto
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
            ' Only a missing time slot hides the field. Any Guid with a value counts as present.
            If Me.InviteAuditionApplicant_AuditionTimeSlot Is Nothing Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property

#End Region 'Accessors: InviteAuditionApplicant.tblAuditionApplicant.AuditionTimeSlot

End Class
