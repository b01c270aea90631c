Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' View model for an audition applicant's pupil details, read through PupilID_PupilLK and exposed
''' as read-only values. Most fields come as a trio of value, _Label and _Visible. The string keys
''' passed to UserGetLabelDsc, UserCodeCheckVisibility and UserGetFormattedValue match the property
''' names, and that is how user settings are looked up, so renaming a property means changing its
''' key too.
''' </summary>
Public Partial Class AuditionApplicantViewModel

#Region " LK - Pupil - Core "

    ''' <summary>
    ''' The SEN code is limited to 4 characters.
    ''' </summary>
    <VSEditor("tblPupil", "SEN", MaxLength:=4)> Public ReadOnly Property PupilID_SEN As String
        Get
            ' A non-empty placeholder keeps SEN visible in the designer under the read-mode rule.
            If Bootstrapper.IsDesignMode Then Return "(SEN Value)"
            Return PupilID_PupilLK?.SEN
        End Get
    End Property
    ReadOnly Property PupilID_SEN_Label As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("PupilID_SEN", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("SEN", "SEN")
        End Get
    End Property
    ReadOnly Property PupilID_SEN_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID_SEN")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Use_System_Default
                    Select Case ViewMode
                        ' A missing lookup or empty SEN hides the field in read mode, because
                        ' Nothing equals "" in VB string comparison.
                        Case TortenixCoreEnums.ViewModeEnum.Read : Return (PupilID_SEN <> "")
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

End Class
