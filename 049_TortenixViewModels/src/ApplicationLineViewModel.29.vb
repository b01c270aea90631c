' Keeps four lookup view models of an application line in step with their foreign keys: the venue
' contact, the pupil and two further contacts. Each Ensure method compares the cached lookup's ID
' with the current key. Only when the cache is empty or holds a different ID does it fetch that
' one item through a proxy, wrap it in a lookup view model and notify bindings. A failed reply
' shows an error and leaves the cached lookup as it was.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports System.Threading.Tasks

Partial Public Class ApplicationLineViewModel
    Inherits ListModifyItemBaseViewModel

#Region " Lookup Loading "

    ''' <summary>
    ''' Example: if the cached lookup holds ID 5 and VenueContactID is now 7, the IDs differ and the
    ''' contact is fetched again; if both are 7, no server call is made.
    ''' </summary>
    Public Async Function EnsureVenueContactID_ContactLKLoaded() As Task
        ' check if the current VenueContactID_ContactLK is the same as the foreign key, if not reload it...
        If m_VenueContactID_ContactLK Is Nothing OrElse m_VenueContactID_ContactLK.ID <> VenueContactID Then
            Dim _Proxy As New ContactProxy
            Dim _ServerReply = Await _Proxy.ContactLookupItemAsync(VenueContactID, False)
            ' On failure the method returns before touching the field, so the previous lookup, or
            ' Nothing, stays cached and no change is raised; a later call tries again.
            If _ServerReply.Success = False Then
                DisplayErrorMessage("Lookup Contact", _ServerReply.ErrorContext, Nothing)
                Return
            End If

            ' The field is set before the notifications so that anything reading the lookup or its
            ' display name in response sees the new item.
            m_VenueContactID_ContactLK = New LKContactViewModel With {.LKContactModel = _ServerReply.Model}
            RaisePropertyChanged("VenueContactID_ContactLK")
            RaisePropertyChanged("VenueContactID_DisplayName")
            LookupPopulated("VenueContactID_ContactLK")
        End If
    End Function
    ''' <summary>
    ''' Same pattern for the pupil key, fetched through PupilProxy.
    ''' </summary>
    Public Async Function EnsurePupilID_PupilLKLoaded() As Task
        ' check if the current PupilID_PupilLK is the same as the foreign key, if not reload it...
        If m_PupilID_PupilLK Is Nothing OrElse m_PupilID_PupilLK.ID <> PupilID Then
            Dim _Proxy As New PupilProxy
            Dim _ServerReply = Await _Proxy.PupilLookupItemAsync(PupilID, False)
            If _ServerReply.Success = False Then
                DisplayErrorMessage("Lookup Pupil", _ServerReply.ErrorContext, Nothing)
                Return
            End If

            m_PupilID_PupilLK = New LKPupilViewModel With {.LKPupilModel = _ServerReply.Model}
            RaisePropertyChanged("PupilID_PupilLK")
            RaisePropertyChanged("PupilID_DisplayName")
            LookupPopulated("PupilID_PupilLK")
        End If
    End Function
    ''' <summary>
    ''' Contact1ID and Contact2ID keep separate cached contacts, so loading one never refreshes the
    ''' other, even when both keys hold the same ID.
    ''' </summary>
    Public Async Function EnsureContact1ID_ContactLKLoaded() As Task
        ' check if the current Contact1ID_ContactLK is the same as the foreign key, if not reload it...
        If m_Contact1ID_ContactLK Is Nothing OrElse m_Contact1ID_ContactLK.ID <> Contact1ID Then
            Dim _Proxy As New ContactProxy
            Dim _ServerReply = Await _Proxy.ContactLookupItemAsync(Contact1ID, False)
            If _ServerReply.Success = False Then
                DisplayErrorMessage("Lookup Contact", _ServerReply.ErrorContext, Nothing)
                Return
            End If

            m_Contact1ID_ContactLK = New LKContactViewModel With {.LKContactModel = _ServerReply.Model}
            RaisePropertyChanged("Contact1ID_ContactLK")
            RaisePropertyChanged("Contact1ID_DisplayName")
            LookupPopulated("Contact1ID_ContactLK")
        End If
    End Function
    Public Async Function EnsureContact2ID_ContactLKLoaded() As Task
        ' check if the current Contact2ID_ContactLK is the same as the foreign key, if not reload it...
        If m_Contact2ID_ContactLK Is Nothing OrElse m_Contact2ID_ContactLK.ID <> Contact2ID Then
            Dim _Proxy As New ContactProxy
            Dim _ServerReply = Await _Proxy.ContactLookupItemAsync(Contact2ID, False)
            If _ServerReply.Success = False Then
                DisplayErrorMessage("Lookup Contact", _ServerReply.ErrorContext, Nothing)
                Return
            End If

            ' Only the Contact2ID properties are notified; bindings on Contact1ID are left alone.
            m_Contact2ID_ContactLK = New LKContactViewModel With {.LKContactModel = _ServerReply.Model}
            RaisePropertyChanged("Contact2ID_ContactLK")
            RaisePropertyChanged("Contact2ID_DisplayName")
            LookupPopulated("Contact2ID_ContactLK")
        End If
    End Function

#End Region

End Class
