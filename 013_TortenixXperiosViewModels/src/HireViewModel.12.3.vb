' Exposes hire properties that are read through lookup view models. Reading Booker_BookerLK starts
' a background load when its cached lookup is missing or has a different ID, and returns the
' current cache meanwhile. Setting it copies the lookup's ID into Booker and marks the hire, or
' its parent collection when attached, as modified.
Option Strict On
Option Explicit On

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels


''' <summary>
''' Provides the HireViewModel view model class.
''' </summary>
Partial Public Class HireViewModel

  ''' <summary>
  ''' gets ActivityRate_Archive
  ''' </summary>
  <VSEditor("tblActivityRate", "Archive")>
  Public ReadOnly Property ActivityRate_Archive As Boolean
    Get
      If Bootstrapper.IsDesignMode Then _
        Return False
      Dim lk As LKActivityRateViewModel = ActivityRate_ActivityRateLK
      If lk Is Nothing Then
        Return False

      End If

      Return lk.Archive
    End Get
  End Property




  ''' <summary>
  ''' gets or sets  Booker_BookerLK
  ''' </summary>
  Public Property Booker_BookerLK As LKBookerViewModel
    Get
      If Booker IsNot Nothing Then
        If m_Booker_BookerLK Is Nothing OrElse m_Booker_BookerLK.ID <> Booker Then
          ' The load is not awaited, so this call can return the stale or null lookup until the
          ' load finishes.
          Task.Run(AddressOf EnsureBooker_BookerLKLoadedAsync)
        End If
      Else
        m_Booker_BookerLK = Nothing
      End If

      Return m_Booker_BookerLK
    End Get
    Set(value As LKBookerViewModel)
      m_Booker_BookerLK = value

      If m_Booker_BookerLK IsNot Nothing Then
        ' When Booker is Nothing, the lifted comparison yields Nothing, so the HasValue test is
        ' what triggers the copy.
        If Booker <> m_Booker_BookerLK.ID OrElse Not Booker.HasValue Then
          Booker = m_Booker_BookerLK.ID

          If [Attached] Then
            ParentCollection.Modified = True

          Else
            Modified = True

          End If
        End If
      End If

    End Set
  End Property

  Public ReadOnly Property Booker_DisplayName As String
    Get
      If Bootstrapper.IsDesignMode Then _
        Return "(DisplayName)"

      ' Reading Booker_BookerLK here can start the background load.
      Dim lk As LKBookerViewModel = Booker_BookerLK
      If lk Is Nothing Then
        Return Nothing

      End If

      Return lk.DisplayName
    End Get
  End Property



























  'File End
End Class
