' Lines of another version moved out of TuitionApplicantViewModel.30.2.vb (out of the build, see the vbproj)
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel

    <VSEditor("tblTortenixForm", "Archive")>
    Public ReadOnly Property HireInformationForm_Archive As Boolean
        Get
            ' Design mode returns False before any lookup, so the designer never resolves the
            ' form.
            If Bootstrapper.IsDesignMode Then Return False
            Dim oProspectusItem As LKTortenixFormViewModel = HireInformationForm_TortenixFormLK
            ' An unresolved form lookup reads as not archived.
            If oProspectusItem Is Nothing Then Return False
            Return oProspectusItem.Archive
        End Get
    End Property
    ''' <summary>
    ''' Retrieve the label from the User's defined LabelDetails else uses the default
    ''' </summary>
    Public ReadOnly Property HireInformationForm_Archive_Label As String
        Get
            Dim strUserLabel = ""
            ' A user-defined label replaces the default caption. Otherwise the language string
            ' for the bare column name is used, with the given text as its fallback. The user
            ' key carries the full property name, while the language key does not.
            If UserGetLabelDsc("HireInformationForm_Archive", strUserLabel) = False Then
                Return XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return strUserLabel
        End Get
    End Property
    ''' <summary>
    ''' Check the UserDefined visibility of the property. Returns true if visible to the user.
    ''' </summary>
    '''<remarks>Use in conjunction with the view to hide controls visibility. Do not use to hide properties from a ViewModel</remarks>
    Public ReadOnly Property HireInformationForm_Archive_Visible As Boolean
        Get
            Dim bUserVisible As Boolean
            ' A user setting, when defined, wins in every view mode. An Undefined setting
            ' falls back to visible in Add, Edit and View alike, so this field shows unless a
            ' user hides it.
            Select Case UserCodeCheckVisibility("HireInformationForm_Archive")
                Case CheckVisibilityEnum.Hidden
                    bUserVisible = False
                Case CheckVisibilityEnum.Visible
                    bUserVisible = True
                Case CheckVisibilityEnum.Undefined
                    Select Case ViewMode
                        Case ViewModeEnum.Add, ViewModeEnum.Edit

                        Case ViewModeEnum.View

                    End Select
                    bUserVisible = True
            End Select
            Return bUserVisible

        End Get
    End Property

End Class
