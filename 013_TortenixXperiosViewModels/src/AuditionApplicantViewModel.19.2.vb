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


#End Region

End Class
