' Lines of another version moved out of TuitionApplicantViewModel.32.2.vb (out of the build, see the vbproj)
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel

  ''' <summary>
  ''' SEN is a code of at most 4 characters, not free text.
  ''' </summary>
  <VSEditor("tblPupil", "SEN", MaxLength:=4)>
  Public ReadOnly Property PupilID_SEN As String '4
    Get
      If Bootstrapper.IsDesignMode Then Return "(SEN Value)"
      Return PupilID_PupilLK?.SEN
    End Get
  End Property
  Public ReadOnly Property PupilID_SEN_Label As String
    Get
      Dim hLabelDsc = ""
      If UserGetLabelDsc("PupilID_SEN", hLabelDsc) = False Then
        hLabelDsc = XperiosLanguage.GetLanguageString("SEN", "SEN")
      End If
      Return hLabelDsc
    End Get

  End Property
  ''' <summary>
  ''' Same rule, keyed on PupilID_SEN.
  ''' </summary>
  Public ReadOnly Property PupilID_SEN_Visible As Boolean
    Get
      Dim hResult As Boolean

      Select Case UserCodeCheckVisibility("PupilID_SEN")

        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
          hResult = False

        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
          hResult = True

        Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.UseStandard
          If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If PupilID_SEN = "" Then
              hResult = False
            Else
              hResult = True
            End If
          Else
            hResult = True
          End If
        Case Else
          hResult = False

      End Select

      Return hResult
    End Get

  End Property

End Class
