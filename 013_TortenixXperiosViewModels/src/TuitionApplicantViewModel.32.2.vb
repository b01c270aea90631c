' Resolves the pupil lookup for PupilID on demand, and when a lookup is assigned it copies its ID
' back and flags the change.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel

#Region "Fields"

#Region "ProspectusItemLK Fields"





#End Region

#Region "PupilLK Fields"


  Public Property PupilID_PupilLK As LKPupilViewModel
    Get

      If PupilID.HasValue = True Then
        If m_PupilID_PupilLK IsNot Nothing Then
          If m_PupilID_PupilLK.ID <> PupilID Then
            ' The getter never waits: a stale or missing lookup starts GetPupilID_PupilLKAsync on
            ' a task, and the current cached value is returned meanwhile.
            Task.Run(AddressOf GetPupilID_PupilLKAsync)
          End If
        Else
          Task.Run(AddressOf GetPupilID_PupilLKAsync)
        End If
      Else
        m_PupilID_PupilLK = Nothing
      End If

      Return m_PupilID_PupilLK

    End Get

    Set(value As LKPupilViewModel)
      m_PupilID_PupilLK = value

      If m_PupilID_PupilLK IsNot Nothing Then

        ' PupilID <> ID is Nothing when PupilID is empty, so the HasValue test catches that case.
        If Me.PupilID <> m_PupilID_PupilLK.ID OrElse Not Me.PupilID.HasValue Then
          Me.PupilID = m_PupilID_PupilLK.ID
          If Attached = True Then
            ParentCollection.Modified = True
          Else
            Me.Modified = True
          End If
        End If

      End If

    End Set
  End Property

  Public ReadOnly Property PupilID_DisplayName As String
    Get
      If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
      ' Reading this goes through the getter, so it can start the fetch.
      Return PupilID_PupilLK?.DisplayName
    End Get
  End Property














































#End Region

#End Region

End Class
