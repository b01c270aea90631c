' Wraps one issue-area lookup record for binding, reading its ID, description and archive flag
' from LKIssueAreaModel. Each field also gets a label and a visibility property. Labels come from
' a per-user label lookup, with the language strings as the fallback. Visibility maps the user
' visibility setting to a Boolean. In design mode, or while no model is set, every data property
' returns a fixed value instead of reading the model. GetItem fetches a single record by ID
' through IssueAreaProxy and stores it as the model.
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Public Class LKIssueAreaViewModel
	Inherits LKBaseViewModel
	Implements ILKIssueAreaViewModel

    Public Overrides ReadOnly Property ID As System.Guid
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode OrElse LKIssueAreaModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKIssueAreaModel.ID
            End If
        End Get
    End Property

    Public ReadOnly Property IssueArea_Label As String
        Get
            Dim a As String = ""
            ' When the user label lookup returns False, the label falls back to the language
            ' string for the key, with the given English text as its default.
            If Me.UserGetLabelDsc("IssueArea", a) = False Then
                a = Language.GetLanguageString("IssueArea", "Issue Area")
            End If
            Return a
        End Get
    End Property

    Public ReadOnly Property IssueArea_Visible As Boolean
        Get
            ' ForceShow and Default both show the field, and ForceHide or any other value hides
            ' it.
            Select Case Me.UserCodeCheckVisibility("IssueArea")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property IssueAreaDsc As String Implements ILKIssueAreaViewModel.IssueAreaDsc
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode OrElse LKIssueAreaModel Is Nothing Then
                ' This literal is non-empty, so under Default IssueAreaDsc_Visible stays True at
                ' design time.
                Return "(IssueAreaDsc Value)"
            Else
                Return LKIssueAreaModel.IssueAreaDsc
            End If
        End Get
    End Property

    Public ReadOnly Property IssueAreaDsc_Label As String
        Get
            Dim a As String = ""
            If Me.UserGetLabelDsc("IssueAreaDsc", a) = False Then
                a = Language.GetLanguageString("IssueAreaDsc", "Issue Area")
            End If
            Return a
        End Get
    End Property

    Public ReadOnly Property IssueAreaDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("IssueAreaDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' Under Default, an empty description hides the field. In Visual Basic, a
                    ' Nothing string also compares equal to "", so a model with no description is
                    ' hidden too.
                    If IssueAreaDsc = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

	Public Overrides ReadOnly Property Archive As Boolean
		Get
			If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode OrElse LKIssueAreaModel Is Nothing Then
				Return False
			Else
				Return LKIssueAreaModel.Archive
			End If
		End Get
	End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim a As String = ""
            If Me.UserGetLabelDsc("Archive", a) = False Then
                a = Language.GetLanguageString("Archive", "Archive")
            End If
            Return a
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceHide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

	''' <summary>
	''' Abbreviation chain: GetAbbrv first. If that is empty, the abbreviation is derived from
	''' DisplayName, which itself falls back to IssueAreaDsc.
	''' </summary>
	Public Overrides ReadOnly Property AbbrvDsc As String
		Get
			Dim a As String = GetAbbrv()
			If a = "" Then
				a = CoreFunctions.GetAbbreviation(DisplayName)
			End If
			Return a
		End Get
	End Property

	Public Overrides ReadOnly Property DisplayName As String
		Get
			Dim a As String = GetDisplayName()
			If a = "" Then a = IssueAreaDsc
			Return a
		End Get
	End Property

	Public Async Function GetItem(ID As System.Guid) As Threading.Tasks.Task(Of ServerReplyContext)
		Dim Proxy As New IssueAreaProxy
		' The second argument passed to the proxy is False.
		Dim a = Await Proxy.IssueAreaLookupItemAsync(ID, False)
		' On failure, the proxy reply is converted and returned, and the current model is kept.
		If Not a.Success Then
			Return a.ToServerReplyContext
		Else
			' On success, the fetched model replaces the current one, and a new default
			' ServerReplyContext is returned.
			Me.LKIssueAreaModel = a.Model
			Return New ServerReplyContext
		End If
	End Function

	''' <summary>
	''' Backing model for ID, IssueAreaDsc and Archive. While it is Nothing, those properties return
	''' their fixed defaults.
	''' </summary>
	Public Property LKIssueAreaModel As LKIssueAreaModel Implements ILKIssueAreaViewModel.LKIssueAreaModel
End Class
