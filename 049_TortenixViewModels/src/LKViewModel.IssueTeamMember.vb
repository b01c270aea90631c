' Wraps one issue-team-member model for lookup screens, exposing its IDs plus a caption and a
' visibility flag for each field. The three Guid properties read through LKIssueTeamMemberModel
' and fall back to a fixed GUID in design mode or while no model is assigned. Labels and
' visibility depend only on the field key, not on the model. GetItem is the only way the class
' fills the model from the server, so the ID properties are meaningful only after it succeeds or
' after a collection assigns the model directly.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Public Class LKIssueTeamMemberViewModel
    Inherits LKBaseViewModel
    Implements ILKIssueTeamMemberViewModel

#Region " Properties "

    Public Property LKIssueTeamMemberModel As LKIssueTeamMemberModel Implements ILKIssueTeamMemberViewModel.LKIssueTeamMemberModel

    ''' <summary>
    ''' Design mode is checked before the model so designers never touch data; both guards return
    ''' the same parsed constant.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid Implements ILKBaseViewModel.ID
        Get
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKIssueTeamMemberModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKIssueTeamMemberModel.ID
        End Get
    End Property

    ''' <summary>
    ''' When UserGetLabelDsc returns False, the caption comes from Language.GetLanguageString for
    ''' the same key with literal text; otherwise the dsc it supplied is returned.
    ''' </summary>
    Public ReadOnly Property IssueTeamMember_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("IssueTeamMember", dsc) = False Then
                dsc = Language.GetLanguageString("IssueTeamMember", "Issue Team Member")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Both ReadOnly and Modify count as visible, so this flag only hides the field; Hide and any
    ''' unlisted enum value return False.
    ''' </summary>
    Public ReadOnly Property IssueTeamMember_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueTeamMember")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Modify
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same guard order as ID: design mode first, then a missing model, before reading IssueTeam.
    ''' </summary>
    Public ReadOnly Property IssueTeam As Guid Implements ILKIssueTeamMemberViewModel.IssueTeam
        Get
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKIssueTeamMemberModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKIssueTeamMemberModel.IssueTeam
        End Get
    End Property

    Public ReadOnly Property IssueTeam_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("IssueTeam", dsc) = False Then
                dsc = Language.GetLanguageString("IssueTeam", "Issue Team")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property IssueTeam_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueTeam")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Modify
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property UserID As Guid Implements ILKIssueTeamMemberViewModel.UserID
        Get
            If Bootstrapper.isDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKIssueTeamMemberModel Is Nothing Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKIssueTeamMemberModel.UserID
        End Get
    End Property

    Public ReadOnly Property UserID_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("UserID", dsc) = False Then
                dsc = Language.GetLanguageString("UserID", "User ID")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property UserID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ReadOnly
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Modify
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A non-empty result from GetAbbrv wins; on an empty string the abbreviation is derived from
    ''' DisplayName by CoreFunctions.GetAbbreviation.
    ''' </summary>
    Public Overrides ReadOnly Property AbbrvDsc As String Implements ILKBaseViewModel.AbbrvDsc
        Get
            Dim AbbrvText = GetAbbrv()
            If AbbrvText = "" Then
                AbbrvText = CoreFunctions.GetAbbreviation(DisplayName)
            End If
            Return AbbrvText
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String Implements ILKBaseViewModel.DisplayName
        Get
            Return GetDisplayName()
        End Get
    End Property

#End Region

#Region " Methods "

#Region " Server Calls "

    ''' <summary>
    ''' The ID parameter is the key to fetch and shadows this instance's ID property. On failure the
    ''' current model is left untouched and the server reply is converted and returned; on success
    ''' the model is replaced and a fresh ServerReplyContext is returned rather than the server's
    ''' own reply.
    ''' </summary>
    Public Async Function GetItem(ByVal ID As Guid) As Task(Of ServerReplyContext)
        ' Load Teams

        Dim proxy As New IssueTeamMemberProxy

        Dim serverreply = Await proxy.IssueTeamMemberLookupItemAsync(ID, False)

        If serverreply.Success = False Then
            Return serverreply.ToServerReplyContext
        End If
        ' Assign Models to viewmodels
        LKIssueTeamMemberModel = serverreply.Model

        Return New ServerReplyContext

    End Function

#End Region

#End Region

End Class
