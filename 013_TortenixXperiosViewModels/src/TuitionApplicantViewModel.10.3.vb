' Supplies the label, visibility and tooltip for the VenueContactID field, each first asking the
' base class for a user-defined setting and otherwise falling back to a default, and exposes the
' lookup view model under its concrete type.
Imports Tortenix.Core.ServerClientCommon
Imports Tortenix.Core.UserMessages
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel
    Inherits PupilActivityViewModel


    Public ReadOnly Property VenueContactID_Label As String
        Get
            Dim sLabel = ""
            ' When UserGetLabelDsc returns False, no user label exists and the text comes from
            ' XperiosLanguage, with "Venue Contact ID" as its fallback.
            If UserGetLabelDsc("VenueContactID", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("VenueContactID", "Venue Contact ID")
            End If

            Return sLabel
        End Get
    End Property

    Public ReadOnly Property VenueContactID_Visible As Boolean
        Get
            Dim retVal As Boolean
            ' An explicit user override wins. Under system settings every view mode shows the
            ' field, and any other enum value hides it.
            Select Case UserCodeCheckVisibility("VenueContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseOverRide
                    retVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueOverride
                    retVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseSystemSettings
                    Select Case ViewMode
                        Case Else
                            retVal = True
                    End Select
                Case Else
                    retVal = False
            End Select
            Return retVal
        End Get
    End Property

    Public ReadOnly Property VenueContactID_ToolTip As String
        Get
            ' The tooltip is whatever UserDefinedToolTip returns for the field.
            Dim sToolTip = UserDefinedToolTip("VenueContactID")
            If sToolTip = "" Then
                sToolTip = ""
            End If

            Return sToolTip
        End Get
    End Property


    ''' <summary>
    ''' Returns the LKViewModel assigned in the constructor, typed as LKTuitionApplicantViewModel.
    ''' </summary>
    Public ReadOnly Property LKTuitionApplicantViewModel As LKTuitionApplicantViewModel
        Get
            Return LKViewModel
        End Get
    End Property

End Class
