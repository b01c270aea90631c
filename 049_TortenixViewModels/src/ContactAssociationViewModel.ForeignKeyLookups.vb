Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

''' <summary>Foreign-key lookups of the record, resolved from the key columns.</summary>
Partial Public Class ContactAssociationViewModel

    Public Property ChildContactID_ContactLK As LKContactViewModel
        Get
            If ChildContactID <> Guid.Empty AndAlso (m_ChildContactID_ContactLK Is Nothing OrElse m_ChildContactID_ContactLK.ID <> ChildContactID) Then
                ' Loaded in the background; the record for a new key shows on a later read.
                Task.Run(Async Function() As Task
                             Await EnsureChildContactID_ContactLKLoaded()
                         End Function)
            End If
            Return m_ChildContactID_ContactLK
        End Get
        Set(value As LKContactViewModel)
            m_ChildContactID_ContactLK = value
            If m_ChildContactID_ContactLK IsNot Nothing AndAlso ChildContactID <> m_ChildContactID_ContactLK.ID Then
                ChildContactID = m_ChildContactID_ContactLK.ID
                Modified = True
            End If
        End Set
    End Property

End Class
