' Wraps one issue-team lookup record for display and editing, reading every value from
' LKIssueTeamModel. Each value property falls back to a placeholder while in design mode or while
' no model is loaded. Each field also has a label property and a visibility property. These ask
' the user-level overrides first (UserGetLabelDsc, UserCodeCheckVisibility), then fall back to the
' language table. GetItem fetches the record through IssueTeamProxy and stores it, after which the
' value properties read real data.
Imports System.ComponentModel
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels


''' <summary>
''' View Model to Add/Edit Lookup Records
''' </summary>
Public Class LKIssueTeamViewModel
    Inherits LKBaseViewModel
    Implements ILKIssueTeamViewModel

    ''' <summary>
    ''' Stays Nothing until GetItem succeeds or a caller assigns it, so every reader below guards
    ''' against Nothing.
    ''' </summary>
    Public Property LKIssueTeamModel As LKIssueTeamModel Implements ILKIssueTeamViewModel.LKIssueTeamModel

    Public Overrides ReadOnly Property ID As System.Guid
        Get
            ' Returns a fixed placeholder Guid instead of dereferencing a missing model, so
            ' designer and pre-load bindings do not throw.
            If (Bootstrapper.isDesignMode) OrElse (LKIssueTeamModel Is Nothing) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKIssueTeamModel.ID
            End If
        End Get
    End Property

    Public ReadOnly Property IssueTeam_Label As String
        Get
            Dim strResult As String = ""

            ' When no user label is supplied (False), the language string for the key is used,
            ' with "Issue Team" as its default text.
            If Not UserGetLabelDsc("IssueTeam", strResult) Then
                strResult = Language.GetLanguageString("IssueTeam", "Issue Team")
            End If

            Return strResult
        End Get
    End Property

    Public ReadOnly Property IssueTeam_Visible() As Boolean
        Get
            ' Here VisibleIfHasData shows the field unconditionally, unlike IssueTeamDsc_Visible,
            ' and any unlisted enum value hides it.
            Select Case UserCodeCheckVisibility("IssueTeam")
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfHasData
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property IssueTeamDsc As String Implements ILKIssueTeamViewModel.IssueTeamDsc
        Get
            If (Bootstrapper.isDesignMode) OrElse (LKIssueTeamModel Is Nothing) Then
                Return "(IssueTeamDsc Value)"
            Else
                Return LKIssueTeamModel.IssueTeamDsc
            End If
        End Get
    End Property


    Public ReadOnly Property IssueTeamDsc_Label As String
        Get
            Dim strResult As String = ""

            If Not UserGetLabelDsc("IssueTeamDsc", strResult) Then
                strResult = Language.GetLanguageString("IssueTeamDsc", "Issue Team")
            End If

            Return strResult
        End Get
    End Property

    Public ReadOnly Property IssueTeamDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueTeamDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfHasData
                    ' Only an empty description hides the field; in design mode the placeholder
                    ' text is non-empty, so the field stays visible.
                    If (IssueTeamDsc = "") Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property Archive As Boolean
        Get
            ' Without a model the record reads as not archived.
            If (Bootstrapper.isDesignMode) OrElse (LKIssueTeamModel Is Nothing) Then
                Return False
            Else
                Return LKIssueTeamModel.Archive
            End If
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim strResult As String = ""

            If Not UserGetLabelDsc("Archive", strResult) Then
                strResult = Language.GetLanguageString("Archive", "Archive")
            End If

            Return strResult
        End Get
    End Property

    Public ReadOnly Property Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfHasData
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            ' A non-empty GetAbbrv result wins; otherwise the abbreviation is derived from
            ' DisplayName, which may itself have fallen back to IssueTeamDsc.
            Dim strResult As String = GetAbbrv()
            If (strResult = "") Then
                strResult = CoreFunctions.GetAbbreviation(DisplayName)
            End If
            Return strResult
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' A non-empty GetDisplayName result wins; otherwise the description is shown, so with
            ' no model in design mode the name becomes "(IssueTeamDsc Value)".
            Dim strResult As String = GetDisplayName()
            If (strResult = "") Then
                strResult = IssueTeamDsc
            End If
            Return strResult
        End Get
    End Property

    Public Shadows Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)

        Dim issteamData As New IssueTeamProxy
        Dim siltResult As ServerLKModelReplyContext(Of LKIssueTeamModel) = Await issteamData.IssueTeamLookupItemAsync(ID, False)

        ' On failure the proxy reply is converted and returned, and any previously loaded model is
        ' left in place.
        If siltResult.Success = False Then
            Return siltResult.ToServerReplyContext
        Else
            Me.LKIssueTeamModel = siltResult.Model
        End If

        ' Success returns a fresh default reply rather than the proxy's reply, so callers see only
        ' the default reply's contents.
        Return (New ServerReplyContext)

    End Function

End Class
