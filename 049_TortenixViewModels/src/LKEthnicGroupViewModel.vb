''' <summary>
''' Wraps an ethnic-group lookup model for display, exposing each field with a label and a
''' visibility flag. Value properties read through LKEthnicGroupModel and return fixed placeholders
''' when the bootstrapper reports design mode or no model is set. Labels come from a user-defined
''' label first and the language table second, and visibility comes from a per-field user-code
''' check. DisplayName and AbbrvDsc fall back to EthnicGroupDsc when no explicit text is supplied,
''' and GetItem fills the model from the server by ID.
''' </summary>
Public Class LKEthnicGroupViewModel
    Inherits Tortenix.Core.ViewModels.LKBaseViewModel
    Implements ILKEthnicGroupViewModel

    ''' <summary>
    ''' The single source of field values, replaced wholesale by GetItem; while it is Nothing every
    ''' value property returns its placeholder instead of failing.
    ''' </summary>
    Public Property LKEthnicGroupModel As Tortenix.Models.LKEthnicGroupModel Implements ILKEthnicGroupViewModel.LKEthnicGroupModel

    Public Overrides ReadOnly Property ID As Guid
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode OrElse LKEthnicGroupModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.LKEthnicGroupModel.ID
            End If
        End Get
    End Property

    Public ReadOnly Property EthnicGroup_Label As String
        Get
            Dim strResult As String = ""
            ' When the user label lookup reports a label, it has already filled strResult; only
            ' when it reports none is the language table consulted under the field key, with the
            ' given English text as the default.
            If Not UserGetLabelDsc("EthnicGroup", strResult) Then
                strResult = Language.GetLanguageString("EthnicGroup", "Ethnic Group")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property EthnicGroup_Visible As Boolean
        Get
            ' Every visibility property follows one pattern: False hides, True shows, CustomCode
            ' shows unless that field's own emptiness test fails, and any other value hides. This
            ' field has no extra test, so CustomCode always shows it.
            Select Case Me.UserCodeCheckVisibility("EthnicGroup")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CustomCode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property EthnicGroupDsc As String Implements ILKEthnicGroupViewModel.EthnicGroupDsc
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode OrElse LKEthnicGroupModel Is Nothing Then
                Return "(EthnicGroupDsc Value)"
            Else
                Return Me.LKEthnicGroupModel.EthnicGroupDsc
            End If
        End Get
    End Property

    Public ReadOnly Property EthnicGroupDsc_Label As String
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc("EthnicGroupDsc", strResult) Then
                ' The default text is the same as EthnicGroup_Label's, so both fields read "Ethnic
                ' Group" unless a user label or language entry differs.
                strResult = Language.GetLanguageString("EthnicGroupDsc", "Ethnic Group")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property EthnicGroupDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EthnicGroupDsc")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CustomCode
                    ' Under CustomCode an empty description hides the field; the placeholder used
                    ' without a model is not empty, so the field stays visible then.
                    If Me.EthnicGroupDsc = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode OrElse LKEthnicGroupModel Is Nothing Then
                Return False
            Else
                Return Me.LKEthnicGroupModel.Archive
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

    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Archive")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CustomCode
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Position As Integer Implements ILKEthnicGroupViewModel.Position
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode OrElse LKEthnicGroupModel Is Nothing Then
                ' The placeholder is nonzero, so under CustomCode Position_Visible shows the field
                ' in design mode or before a model arrives.
                Return 1
            Else
                Return Me.LKEthnicGroupModel.Position
            End If
        End Get
    End Property

    Public ReadOnly Property Position_Label As String
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc("Position", strResult) Then
                strResult = Language.GetLanguageString("Position", "Position")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property Position_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Position")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CustomCode
                    ' A model with Position 0 hides the field under CustomCode, while 1 or any
                    ' other value shows it.
                    If Me.Position = 0 Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property CentralCodes As String Implements ILKEthnicGroupViewModel.CentralCodes
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.isDesignMode OrElse LKEthnicGroupModel Is Nothing Then
                Return "(CentralCodes Value)"
            Else
                Return Me.LKEthnicGroupModel.CentralCodes
            End If
        End Get
    End Property

    Public ReadOnly Property CentralCodes_Label As String
        Get
            Dim strResult As String = ""
            If Not UserGetLabelDsc("CentralCodes", strResult) Then
                strResult = Language.GetLanguageString("CentralCodes", "Central Codes")
            End If
            Return strResult
        End Get
    End Property

    Public ReadOnly Property CentralCodes_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CentralCodes")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CustomCode
                    ' An empty CentralCodes string from the model hides the field under
                    ' CustomCode.
                    If Me.CentralCodes = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            ' An explicit abbreviation wins; otherwise one is built from DisplayName, so when both
            ' GetAbbrv and GetDisplayName are empty the result is the abbreviation of the
            ' description.
            Dim strResult As String = Me.GetAbbrv
            If strResult = "" Then
                strResult = Tortenix.Core.CoreFunctions.GetAbbreviation(Me.DisplayName)
            End If
            Return strResult
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' When no explicit display name is set the description is used, which is the
            ' placeholder text in design mode or without a model.
            Dim strResult As String = Me.GetDisplayName
            If strResult = "" Then
                strResult = Me.EthnicGroupDsc
            End If
            Return strResult
        End Get
    End Property


    Public Async Function GetItem(ID As Guid) As System.Threading.Tasks.Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        If True Then
            Dim Proxy As New Tortenix.DataProxy.EthnicGroupProxy
            Dim Reply = Await Proxy.EthnicGroupLookupItemAsync(ID, False)
            If Not Reply.Success Then
                ' On failure the converted server reply is returned and the current model is left
                ' as it was.
                Return Reply.ToServerReplyContext
            Else
                ' On success every value property now reads the fetched item, and the function
                ' returns a new, empty reply context rather than the server's reply.
                Me.LKEthnicGroupModel = Reply.Model
            End If
        End If
        Return New Tortenix.Xperios.Core.ServerReplyContext
    End Function

End Class
