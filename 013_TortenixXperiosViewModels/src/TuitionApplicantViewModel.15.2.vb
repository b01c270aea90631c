' Exposes the nullable Booker ID as a cached LKBookerViewModel and reads DisplayName and Archive
' through it. The getter returns the cached object at once and, when it is missing or its ID
' differs from Booker, starts GetBooker_BookerLKAsync in the background. The setter writes the
' object's ID back to Booker.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports Zendevio.ViewModels

Partial Public Class TuitionApplicantViewModel

    Public Property Booker_BookerLK As LKBookerViewModel
        Get
            If Booker.HasValue Then
                If m_Booker_BookerLK Is Nothing OrElse m_Booker_BookerLK.ID <> Booker Then
                    ' Not awaited, so this call still returns the old or Nothing value.
                    Task.Run(Function() GetBooker_BookerLKAsync())
                End If
            Else
                m_Booker_BookerLK = Nothing
            End If
            Return m_Booker_BookerLK
        End Get
        Set(value As LKBookerViewModel)
            m_Booker_BookerLK = value
            If m_Booker_BookerLK IsNot Nothing Then
                ' Booker is nullable; when it is Nothing, the <> comparison yields Nothing, so the
                ' HasValue check is what makes the ID get assigned.
                If Booker <> m_Booker_BookerLK.ID OrElse Not Booker.HasValue Then
                    Booker = m_Booker_BookerLK.ID
                    ' An attached item flags its ParentCollection as modified instead of itself.
                    If Attached Then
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
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                Return Booker_BookerLK?.DisplayName
            End If
        End Get
    End Property

















































    <VSEditor("tblBooker", "Archive")>
    Public ReadOnly Property Booker_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' A missing lookup gives False.
                Return If(Booker_BookerLK?.Archive, False)
            End If
        End Get
    End Property



End Class
