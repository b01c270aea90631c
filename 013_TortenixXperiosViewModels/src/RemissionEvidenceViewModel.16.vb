' Exposes the item's media address: the stored value when set, otherwise one derived from the
' media type.
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Language
Imports Tortenix.Xperios.Models

Partial Public Class RemissionEvidenceViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Properties"

    Public ReadOnly Property URI As String
        Get
            ' In Visual Basic this is also true when m_URI is Nothing, so an unset field takes the
            ' per-type branch.
            If m_URI = "" Then

                Select Case MediaTypeNo
                    Case MediaTypeNoEnum.None
                        Return ""
                    Case MediaTypeNoEnum.YouTube
                        Return GetYoutubeURI()

                    Case Else
                        ' The lookup is not awaited, so this call returns Nothing before it
                        ' completes.
                        Task.Run(
                            Async Function()
                                Await GetSecureURIAsync()
                            End Function)

                        Return Nothing
                End Select

            Else
                Return m_URI
            End If
        End Get
    End Property

#End Region

End Class
