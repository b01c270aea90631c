' Wraps one issue-team lookup model for binding. It exposes the team's description, its triage,
' CRM and archive flags, and a label and a visibility flag for each field. Value getters read
' through LKIssueTeamModel, which is stored in the base class's LKBaseModel. In design mode, or
' while no model is set, they return fixed values instead. Labels come from UserGetLabelDsc first
' and the language table second, and visibility comes from UserCodeCheckVisibility.
' EnsureItemLoadedAsync fills the model from the issue-team proxy on demand, so a view model
' created without a model should call it before its values are read.
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports System.Net.Http

Public Class LKIssueTeamViewModel
    Inherits LKBaseViewModel
    Implements ILKIssueTeamViewModel




    ''' <summary>
    ''' The value is kept in the base class's LKBaseModel, so every value getter below reads through
    ''' it. The setter raises change only for this name, not for IssueTeamDsc, TriageTeam, CRMTeam
    ''' or Archive, so bindings to those are not told when the model is swapped.
    ''' </summary>
    Public Property LKIssueTeamModel() As LKIssueTeamModel Implements ILKIssueTeamViewModel.LKIssueTeamModel
        Get
            Return LKBaseModel
        End Get
        Set(ByVal value As LKIssueTeamModel)
            LKBaseModel = value
            RaisePropertyChanged("LKIssueTeamModel")
        End Set
    End Property

    ''' <summary>
    ''' Returns the Unique Identifier for the Model.
    ''' </summary>
    Public Overrides ReadOnly Property ID() As Guid
        Get
            ' Design mode and a missing model are answered without touching the model, so reading
            ' ID before a model is set does not throw.
            If IsDesignMode OrElse LKIssueTeamModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKIssueTeamModel.ID
            End If
        End Get
    End Property


    Public ReadOnly Property IssueTeam_Label() As String
        Get
            Dim rval As String = ""
            ' When UserGetLabelDsc returns True, rval is returned as that call leaves it.
            ' Otherwise the language table supplies the text, with "Issue Team" as its default.
            ' The other label getters follow the same pattern.
            If UserGetLabelDsc("IssueTeam", rval) Then
            Else
                rval = XperiosLanguage.GetLanguageString("IssueTeam", "Issue Team")
            End If
            Return rval
        End Get
    End Property

    Public ReadOnly Property IssueTeam_Visible() As Boolean
        Get
            ' Hide and any unlisted value give False, while Show and Notspecified give True, so
            ' the field shows unless user code hides it.
            Select Case UserCodeCheckVisibility("IssueTeam")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property IssueTeamDsc() As String Implements ILKIssueTeamViewModel.IssueTeamDsc
        Get
            ' The design-mode text is non-empty, so IssueTeamDsc_Visible and DisplayName treat it
            ' as a real description.
            If IsDesignMode OrElse LKIssueTeamModel Is Nothing Then
                Return "(IssueTeamDsc Value)"
            Else
                Return LKIssueTeamModel.IssueTeamDsc
            End If
        End Get
    End Property

    Public ReadOnly Property IssueTeamDsc_Label() As String
        Get
            Dim rval As String = ""
            If UserGetLabelDsc("IssueTeamDsc", rval) Then
            Else
                rval = XperiosLanguage.GetLanguageString("IssueTeamDsc", "Issue Team")
            End If
            Return rval
        End Get
    End Property

    Public ReadOnly Property IssueTeamDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueTeamDsc"  )
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Unlike the other fields, Notspecified hides the description when it is empty.
                ' For example, a team whose IssueTeamDsc is "" and which has no user rule is
                ' hidden.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If IssueTeamDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property TriageTeam() As Boolean Implements ILKIssueTeamViewModel.TriageTeam
        Get
            ' Without a model, or in design mode, both team flags read False.
            If IsDesignMode OrElse LKIssueTeamModel Is Nothing Then
                Return False
            Else
                Return LKIssueTeamModel.TriageTeam
            End If
        End Get
    End Property

    Public ReadOnly Property TriageTeam_Label() As String
        Get
            Dim rval As String = ""
            If UserGetLabelDsc("TriageTeam", rval) Then
            Else
                rval = XperiosLanguage.GetLanguageString("TriageTeam", "Triage Team")
            End If
            Return rval
        End Get
    End Property

    Public ReadOnly Property TriageTeam_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TriageTeam")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property CRMTeam() As Boolean Implements ILKIssueTeamViewModel.CRMTeam
        Get
            If IsDesignMode OrElse LKIssueTeamModel Is Nothing Then
                Return False
            Else
                Return LKIssueTeamModel.CRMTeam
            End If
        End Get
    End Property
    Public ReadOnly Property CRMTeam_Label() As String
        Get
            Dim rval As String = ""
            If UserGetLabelDsc("CRMTeam", rval) Then
            Else
                rval = XperiosLanguage.GetLanguageString("CRMTeam", "CRMTeam")
            End If
            Return rval
        End Get
    End Property
    Public ReadOnly Property CRMTeam_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("CRMTeam")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Overrides the base Archive, which the collection uses to drop archived teams from lookups
    ''' and from the default selection. A missing model reads as not archived.
    ''' </summary>
    Public Overrides ReadOnly Property Archive() As Boolean
        Get
            If IsDesignMode OrElse LKIssueTeamModel Is Nothing Then
                Return False
            Else
                Return LKIssueTeamModel.Archive
            End If
        End Get
    End Property

    Public ReadOnly Property Archive_Label() As String
        Get
            Dim rval As String = ""
            If UserGetLabelDsc("Archive", rval) Then
            Else
                rval = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return rval
        End Get
    End Property

    Public ReadOnly Property Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A non-empty result from GetDisplayName wins. An empty one falls back to the description, so
    ''' "" with a description of "Support" gives "Support".
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName() As String
        Get
            Dim dis = GetDisplayName()
            If dis = "" Then dis = IssueTeamDsc
            Return dis
        End Get
    End Property

    Dim m_LKIssueTeamMemberViewModelList As List(Of LKIssueTeamMemberViewModel)
    Public Property LKIssueTeamMemberViewModelList() As List(Of LKIssueTeamMemberViewModel)
        Get
            Return m_LKIssueTeamMemberViewModelList
        End Get
        Set(value As List(Of LKIssueTeamMemberViewModel))
            ' The change event fires only when ChangePropertyValue reports a change, so assigning
            ' the same list again raises nothing.
            Dim v = Me.ChangePropertyValue(m_LKIssueTeamMemberViewModelList, value)
            If v Then
                RaisePropertyChanged("LKIssueTeamMemberViewModelList")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Loads only when no model is set. An existing model is kept even if its ID differs from the
    ''' one passed, and no server call is made.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
        If LKIssueTeamModel Is Nothing Then
            Dim lkr = Await (New IssueTeamProxy()).IssueTeamLookupItemAsync(ID)
            ' On failure the lookup's reply is converted and returned, and the model stays
            ' Nothing, so the value getters keep their fallbacks.
            If Not lkr.Success Then
                Return lkr.ToServerReplyContext
            Else
                LKIssueTeamModel = lkr.Model
            End If
        End If
        ' The already-loaded case and the freshly-loaded case both return a new default reply.
        Return New ServerReplyContext()
    End Function
End Class
