' Exposes lookup-backed properties for a group member: an Archive flag read from the form lookup,
' and a pupil lookup plus its display name. The pupil lookup is cached and compared against
' PupilID on each read, and is reloaded in the background whenever it is missing or stale.
' Assigning a lookup writes its ID back to PupilID and marks a change. Design mode returns fixed
' placeholder values instead of touching lookups.
Imports System.Collections.Concurrent

Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ClientServices

Partial Public Class GroupMemberViewModel

#Region " View Filters "

#Region " AdditionalInformationForm_TortenixFormDsc "


#End Region

#Region " AdditionalInformationForm_TortenixFormType "


#Region " AdditionalInformationForm_TortenixFormType_Visible "



#End Region

#End Region

#Region " AdditionalInformationForm_Archive "

    <Tortenix.Core.VSEditor("tblTortenixForm", "Archive")>
    Public ReadOnly Property AdditionalInformationForm_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' Assigning to the property name sets the getter's return value.
                AdditionalInformationForm_Archive = AdditionalInformationForm_TortenixFormLK?.Archive
            End If

        End Get
    End Property


#End Region

#Region " Async Loaders "


#Region "PupilID_PupilLK"

    Private m_PupilID_PupilLK As LKPupilViewModel
    Public Property PupilID_PupilLK As LKPupilViewModel
        Get
            If PupilID IsNot Nothing Then
                ' The getter does not wait for the load, so it returns the old or Nothing value
                ' until the load finishes.
                If m_PupilID_PupilLK Is Nothing OrElse m_PupilID_PupilLK.ID <> PupilID Then
                    System.Threading.Tasks.Task.Run(Function() EnsurePupilID_PupilLKLoadedAsync())
                End If
            Else
                ' Clearing the cache here keeps the display name in step when PupilID becomes
                ' Nothing.
                m_PupilID_PupilLK = Nothing
            End If
            Return m_PupilID_PupilLK
        End Get
        Set(ByVal value As LKPupilViewModel)

            m_PupilID_PupilLK = value
            If m_PupilID_PupilLK IsNot Nothing Then
                ' The Is Nothing test is needed because comparing against a Nothing PupilID yields
                ' Nothing, not True. For example, with PupilID Nothing and a lookup ID of 7,
                ' PupilID becomes 7.
                If PupilID <> m_PupilID_PupilLK.ID OrElse PupilID Is Nothing Then
                    PupilID = m_PupilID_PupilLK.ID
                    ' When the member is attached, the change is flagged on the parent collection
                    ' instead of on the member itself.
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If

        End Set
    End Property

    Public ReadOnly Property PupilID_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                ' Reading PupilID_PupilLK may start a background load, so this can return Nothing
                ' until that load completes.
                Return PupilID_PupilLK?.DisplayName
            End If

        End Get
    End Property


#Region " PupilID_PupilNo_Visible "


#End Region

#End Region


#Region " PupilID_LastName_Visible "


#End Region


#Region " PupilID_DietaryNeeds_Visible "


#End Region


#Region " PupilID_MedicalNotes_Visible "


#End Region


#Region " PupilID_MedicalInformationXML_Visible "


#End Region


#Region " PupilID_UPID_Visible "


#End Region


#Region " PupilID_SEN_Visible "


#End Region


#Region " PupilID_LookedAfterChild_Visible "


#End Region


#Region " PupilID_Adult_Visible "


#End Region


#Region " PupilID_DisabilityNote_Visible "


#End Region


#End Region

#End Region

End Class
