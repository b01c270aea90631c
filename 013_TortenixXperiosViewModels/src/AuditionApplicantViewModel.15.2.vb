' Finds and caches the discount-code lookup item that matches this applicant's DiscountCodeID, and
' lets setting that item write its ID back and flag a change. The getter first tries an owning
' DiscountCodeViewModel, then searches the parent collection's lookup list, or the item's own list
' when there is no parent.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class AuditionApplicantViewModel

#Region "11.26.1860"

#Region "DiscountCodeID"

  ''' <summary>
  ''' Cache that is valid only while its ID equals DiscountCodeID, so the getter resolves it again
  ''' after the ID changes.
  ''' </summary>
  Private m_DiscountCodeID_DiscountCodeLK As LKDiscountCodeViewModel

  Public Property DiscountCodeID_DiscountCodeLK As LKDiscountCodeViewModel
    Get
      If Me.DiscountCodeID Is Nothing Then
        m_DiscountCodeID_DiscountCodeLK = Nothing
      Else
        If Me.m_DiscountCodeID_DiscountCodeLK Is Nothing OrElse Me.m_DiscountCodeID_DiscountCodeLK.ID <> Me.DiscountCodeID Then
          m_DiscountCodeID_DiscountCodeLK = Nothing
          ' The type match is exact, so subclasses are skipped, and the parent's item is used
          ' without checking its ID.
          If Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel.GetType Is GetType(DiscountCodeViewModel) Then
            m_DiscountCodeID_DiscountCodeLK = CType(Me.ParentCollection.ParentUpdateableViewModel, DiscountCodeViewModel).LKDiscountCodeViewModel
          Else
            ' The lookup list is not loaded, so the getter returns Nothing with the cache left
            ' cleared.
            If Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.DiscountCodeLK Is Nothing Then Return Nothing
            If Me.ParentCollection Is Nothing AndAlso Me.DiscountCodeLK Is Nothing Then Return Nothing
            If Me.m_DiscountCodeID_DiscountCodeLK Is Nothing OrElse Me.m_DiscountCodeID_DiscountCodeLK.ID <> Me.DiscountCodeID Then
              If Me.ParentCollection IsNot Nothing Then
                ' The first matching item wins; if nothing matches, the cache stays Nothing.
                For Each item In Me.ParentCollection.DiscountCodeLK
                  If item.ID = Me.DiscountCodeID Then
                    Me.m_DiscountCodeID_DiscountCodeLK = item
                    Exit For
                  End If
                Next
              Else
                For Each item In Me.DiscountCodeLK
                  If item.ID = Me.DiscountCodeID Then
                    Me.m_DiscountCodeID_DiscountCodeLK = item
                    Exit For
                  End If
                Next
              End If
            End If
          End If
        End If
      End If
      Return Me.m_DiscountCodeID_DiscountCodeLK
    End Get
    Set(value As LKDiscountCodeViewModel)
      ' Assigning Nothing only clears the cache and keeps DiscountCodeID.
      m_DiscountCodeID_DiscountCodeLK = value
      If Me.m_DiscountCodeID_DiscountCodeLK IsNot Nothing Then
        Dim modified As Boolean? = Nothing

        ' When DiscountCodeID is Nothing this comparison yields Nothing, which the next line turns
        ' into True.
        modified = Me.DiscountCodeID <> Me.m_DiscountCodeID_DiscountCodeLK.ID
        If Me.DiscountCodeID Is Nothing Then modified = True

        If modified = True Then

          Me.DiscountCodeID = Me.m_DiscountCodeID_DiscountCodeLK.ID

          ' Attached items report changes through their parent collection.
          If Me.Attached Then
            Me.ParentCollection.Modified = True
          Else
            Me.Modified = True
          End If
        End If
      End If

    End Set

  End Property

  Public ReadOnly Property DiscountCodeID_DisplayName As String
    Get
      If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(DisplayName)"
      Return DiscountCodeID_DiscountCodeLK?.DisplayName
    End Get
  End Property













































#End Region 'DiscountCodeID

#End Region

End Class
