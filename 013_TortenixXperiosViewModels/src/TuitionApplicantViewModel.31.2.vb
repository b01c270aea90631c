' Supplies two read-only properties for the applicant screen: one decides whether the
' continuous-frequency prospectus field is visible, and the other reads the archive flag from the
' linked prospectus item lookup.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel

#Region "Properties"














    Public ReadOnly Property ProspectusItem_Frequency_Continuous_Visible As Boolean
        Get
            ' Null hides the field, while True and Default show it; any value not matched here
            ' falls through to Return False.
            Select Case UserCodeCheckVisibility("ProspectusItem_Frequency_Continuous")
                Case CheckVisibilityEnum.Null : Return False
                Case CheckVisibilityEnum.True : Return True
                Case CheckVisibilityEnum.Default : Return True
            End Select
            Return False
        End Get
    End Property










    <VSEditor("tblProspectusItem", "Archive")>
    Public ReadOnly Property ProspectusItem_Archive As Boolean
        Get
            ' Nothing on a Boolean is False, so both the designer and a missing lookup show
            ' the item as not archived.
            If Bootstrapper.IsDesignMode Then Return Nothing
            ' The lookup is read once into a local, so the null check and the Archive read use the
            ' same object.
            Dim objLK As LKProspectusItemViewModel = ProspectusItem_ProspectusItemLK
            If objLK Is Nothing Then Return Nothing
            Return objLK.Archive
        End Get
    End Property
































#End Region

End Class
