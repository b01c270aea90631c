' Reports whether the applicant's audition is archived by reading the Archive flag of the
' Audition_AuditionLK lookup. The second partial declaration of the same class adds no members.
Imports System.Runtime.CompilerServices
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.DataProxy

#Region "partial class ActivityParticipationViewModel"
Partial Public Class AuditionApplicantViewModel

#Region "EvidenceRequired = No (enum ActivityEvidenceRequiredEnum)"
#End Region

#Region "EvidenceRequired = With Application (enum ActivityEvidenceRequiredEnum)"
#End Region

#Region "EvidenceDsc (ls 1, 10000)"

#Region "EvidenceDsc Related Properties"




#End Region

#End Region

#Region "RequestExperience (bit)"

#Region "RequestExperience Related Properties"




#End Region

#End Region

#Region "RequestReason (longstring)"

#Region "RequestReason Related Properties"




#End Region

#End Region

#Region "OpenDate (date)"

#Region "OpenDate Related Properties"





#End Region

#Region "OpenDate Related Methods"

#End Region

#End Region

#Region "CloseDate (date)"

#Region "CloseDate Related Properties"





#End Region

#Region "CloseDate Related Methods"

#End Region

#End Region

#Region "CourseStartDate (date?)"

#Region "CourseStartDate Related Properties"





#End Region

#Region "CourseStartDate Related Methods"

#End Region

#End Region

#Region "AuditionResultForm (guid?)"


#End Region

#Region "ImageExists (bit)"


#End Region

#Region "Tags (ls 1, 4000)"

#Region "Tags Related Properties"





#End Region

#End Region

#Region "Archive (bit)"

#Region "Archive Related Properties"

  ''' <summary>
  ''' Read-only with no backing field, so the value is recomputed on every get and follows whatever
  ''' audition object Audition_AuditionLK holds at that moment.
  ''' </summary>
  <VSEditor("tblAudition", "Archive")>
  Public ReadOnly Property Audition_Archive As Boolean
    Get
      ' Design mode returns before the lookup is touched, so a designer surface always sees False
      ' whatever the data.
      If Bootstrapper.IsDesignMode Then
        ' This is the same False as the missing-lookup case below, so callers cannot tell design
        ' mode from an unloaded audition by this value alone.
        Return False
      Else
        ' False when the lookup is missing, so an unloaded audition reads as not archived.
        Return If(Audition_AuditionLK?.Archive, False)
      End If
    End Get
  End Property



#End Region

#End Region

End Class
#End Region


#Region "LKAuditionTimeSlotViewModel"
Partial Public Class AuditionApplicantViewModel
End Class
#End Region
