' Wraps one user-group lookup model so it can be bound in a view, reading ID, Archive and
' UserGroupDsc from that model and returning placeholder values in design mode or while no model
' is set. EnsureItemLoadedAsync fills the model from UserGroupProxy when it is still missing. The
' *_Label properties take a user-defined label from the base class when one exists and otherwise a
' language string. The *_Visible properties turn the base class's per-field visibility setting
' into a Boolean for binding.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Public Class LKUserGroupViewModel
    Inherits LKBaseViewModel
    Implements ILKUserGroupViewModel

    Sub New()

    End Sub
    ''' <summary>
    ''' The model is kept in the base class's LKBaseModel slot. The setter raises a change
    ''' notification only for LKUserGroupModel, not for the ID, UserGroupDsc or Archive values
    ''' derived from it.
    ''' </summary>
    Public Property LKUserGroupModel() As Tortenix.Xperios.Models.LKUserGroupModel Implements ILKUserGroupViewModel.LKUserGroupModel
        Get
            Return Me.LKBaseModel
        End Get
        Set(ByVal value As Tortenix.Xperios.Models.LKUserGroupModel)
            Me.LKBaseModel = value
            Me.RaisePropertyChanged("LKUserGroupModel")
        End Set
    End Property
    ''' <summary>
    ''' In design mode, or before a model is assigned, this returns the parsed constant GUID instead
    ''' of throwing.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Me.LKUserGroupModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.LKUserGroupModel.ID
            End If
        End Get
    End Property
    ''' <summary>
    ''' The ID argument is used only when no model is set yet; an existing model is kept even if its
    ''' ID differs. If the lookup fails, the model stays Nothing and the converted failure reply is
    ''' returned. If a model was already present or loaded successfully, a new default
    ''' ServerReplyContext is returned.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
        ' dient dem handling, dass LK Items nachgeladen werden müssen ,da sie nicht im user scope liegen
        If Me.LKUserGroupModel Is Nothing Then
            Dim rc As ServerLKModelReplyContext(Of Tortenix.Xperios.Models.LKUserGroupModel) = Await New UserGroupProxy().UserGroupLookupItemAsync(ID)
            If Not rc.Success Then Return rc.ToServerReplyContext()
            Me.LKUserGroupModel = rc.Model
        End If
        Return New ServerReplyContext()
    End Function

    Public Property IsSelected As Boolean

    ''' <summary>
    ''' The placeholder text is non-empty, so an entry with no model still counts as having a
    ''' description in UserGroupDsc_Visible.
    ''' </summary>
    Public ReadOnly Property UserGroupDsc() As String Implements ILKUserGroupViewModel.UserGroupDsc
        Get
            If Bootstrapper.IsDesignMode Then Return "(UserGroupDsc Value)"
            If Me.LKUserGroupModel Is Nothing Then Return "(UserGroupDsc Value)"
            Return Me.LKUserGroupModel.UserGroupDsc
        End Get
    End Property
    ''' <summary>
    ''' The field key "UserGroupDsc" is tried first as a user-defined label. If UserGetLabelDsc
    ''' reports none, the language lookup is used with "User Group" as its default.
    ''' </summary>
    Public ReadOnly Property UserGroupDsc_Label As String
        Get
            Dim foundLabel As String = ""
            If Not Me.UserGetLabelDsc("UserGroupDsc", foundLabel) Then foundLabel = XperiosLanguage.GetLanguageString("UserGroupDsc", "User Group")
            Return foundLabel
        End Get
    End Property

    ''' <summary>
    ''' Hide and Show are taken as given. Notspecified hides the field only when the description is
    ''' empty; for example, a model whose UserGroupDsc is "" gives False. Any other enum value also
    ''' gives False.
    ''' </summary>
    Public ReadOnly Property UserGroupDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("UserGroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If Me.UserGroupDsc = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property UserGroup_Label As String
        Get
            Dim foundLabel As String = ""
            If Not Me.UserGetLabelDsc("UserGroup", foundLabel) Then foundLabel = XperiosLanguage.GetLanguageString("UserGroup", "User Group")
            Return foundLabel
        End Get
    End Property

    ''' <summary>
    ''' Unlike UserGroupDsc_Visible, Notspecified shows this field whatever its content.
    ''' </summary>
    Public ReadOnly Property UserGroup_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("UserGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Without a model, this returns False, so such an entry passes the collection's non-archived
    ''' filters.
    ''' </summary>
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            ElseIf Me.LKUserGroupModel Is Nothing Then
                Return False
            Else
                Return Me.LKUserGroupModel.Archive
            End If
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim foundLabel As String = ""
            If Not Me.UserGetLabelDsc("Archive", foundLabel) Then foundLabel = XperiosLanguage.GetLanguageString("Archive", "Archive")
            Return foundLabel
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The base display name takes precedence. Only an empty result falls back to the description.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim s As String = Me.GetDisplayName()
            If s = "" Then s = Me.UserGroupDsc
            Return s
        End Get
    End Property


End Class
