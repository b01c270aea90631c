Imports System.Runtime.CompilerServices
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.DataProxy

Partial Public Class AuditionApplicantViewModel
#Region "AuditionTimeSlot LK related Properties"

  Public Property AuditionTimeSlot_AuditionTimeSlotLK As LKAuditionTimeSlotViewModel
    Get
      ' With no slot selected the cache is cleared, so the derived slot properties fall back to
      ' their empty values instead of showing the last slot.
      If Me.AuditionTimeSlot Is Nothing Then
        m_AuditionTimeSlot_AuditionTimeSlotLK = Nothing
      ElseIf m_AuditionTimeSlot_AuditionTimeSlotLK Is Nothing OrElse m_AuditionTimeSlot_AuditionTimeSlotLK.ID <> Me.AuditionTimeSlot Then
        ' The load runs on a background task and is not awaited, so this read returns whatever the
        ' field held before: Nothing on first use, or the lookup for the previous slot after
        ' AuditionTimeSlot changes. Only a later read sees the loaded value. Each read made while
        ' the cache is still missing or mismatched starts another load.
        System.Threading.Tasks.Task.Run(Async Function() As Task
                                          Await EnsureAuditionTimeSlot_AuditionTimeSlotLKLoadedAsync()
                                        End Function)
      End If
      Return m_AuditionTimeSlot_AuditionTimeSlotLK
    End Get
    Set(ByVal value As LKAuditionTimeSlotViewModel)
      m_AuditionTimeSlot_AuditionTimeSlotLK = value
      ' Assigning Nothing only clears the cache. AuditionTimeSlot and the Modified flags keep
      ' their values.
      If m_AuditionTimeSlot_AuditionTimeSlotLK Is Nothing Then Exit Property
      ' A slot with no current value counts as modified, because the Is Nothing test covers the
      ' case where the comparison alone gives no True.
      Dim isModified As Boolean? = AuditionTimeSlot <> m_AuditionTimeSlot_AuditionTimeSlotLK.ID OrElse AuditionTimeSlot Is Nothing
      ' A Nothing result from the comparison is treated as False here, so nothing is written or
      ' flagged.
      If isModified Then
        Me.AuditionTimeSlot = m_AuditionTimeSlot_AuditionTimeSlotLK.ID
        ' While attached, the change is flagged on ParentCollection instead of on this item. Only
        ' one of the two Modified flags is set per assignment.
        If Me.Attached Then
          Me.ParentCollection.Modified = True
        Else
          Me.Modified = True
        End If
      End If
    End Set
  End Property
  ''' <summary>
  ''' Reading this goes through the lookup getter, so it can start the background load described
  ''' there.
  ''' </summary>
  Public ReadOnly Property AuditionTimeSlot_DisplayName As String
    Get
      ' In design mode the lookup is never touched, so no background load starts.
      If Bootstrapper.IsDesignMode Then
        Return "(DisplayName)"
      Else
        ' Gives Nothing, not an empty string, while the lookup is not loaded.
        Return AuditionTimeSlot_AuditionTimeSlotLK?.DisplayName
      End If
    End Get
  End Property
#Region "Audition (uniqueidentifier)"

#Region "Audition Related Properties"

  <VSEditor("tblAuditionTimeSlot", "Audition")>
  Public ReadOnly Property AuditionTimeSlot_Audition As Guid
    Get
      If Bootstrapper.IsDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        Return AuditionTimeSlot_AuditionTimeSlotLK?.Audition
      End If
    End Get
  End Property



#End Region

#Region "Audition Related Methods"

#End Region

#End Region

#Region "SlotTime (date)"

#Region "SlotTime Related Properties"





#End Region

#Region "SlotTime Related Methods"

#End Region

#End Region

#Region "AvailableSpaces (tinyint)"

#Region "AvailableSpaces Related Properties"




#End Region

#End Region

#Region "AllocatedSpaces (tinyint)"

#Region "AllocatedSpaces Related Properties"




#End Region

#End Region

#Region "Duration (int)"

#Region "Duration Related Properties"



#End Region

#Region "Duration Related Methods"

#End Region

#End Region
#End Region

End Class
