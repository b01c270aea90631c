' Wraps one prospectus lookup record for binding. GetItem fetches the record through the
' prospectus proxy and stores it in LKProspectusModel, and the value properties then read from
' that model. Each field (Prospectus, ProspectusDsc, ServiceType, Publish, Archive) has a _Label
' property, resolved first through UserGetLabelDsc and then through Language.GetLanguageString,
' and a _Visible property driven by UserCodeCheckVisibility. In design mode, or before a model is
' loaded, the value getters return fixed values instead of reading the model. DisplayName and
' AbbrvDsc fall back on ProspectusDsc when the base class supplies nothing.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Public Class LKProspectusViewModel
    Inherits LKBaseViewModel
    Implements ILKProspectusViewModel

    Public Property LKProspectusModel As LKProspectusModel Implements ILKProspectusViewModel.LKProspectusModel

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' In design mode or with no model loaded, this returns a fixed Guid parsed from a
            ' literal rather than reading the model; ServiceType follows the same rule.
            If Bootstrapper.isDesignMode OrElse LKProspectusModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") Else Return LKProspectusModel.ID
        End Get
    End Property

    'Prospectus_Label Property
    Public ReadOnly Property Prospectus_Label As String
        Get
            Dim s As String = ""
            ' When UserGetLabelDsc returns True, the text left in s is used; otherwise the
            ' language table is asked for the key "Prospectus" with "Prospectus" as the default.
            ' Every other _Label property follows this pattern with its own key and default.
            If Not UserGetLabelDsc("Prospectus", s) Then s = Language.GetLanguageString("Prospectus", "Prospectus")
            Return s
        End Get
    End Property

    'Prospectus_Visible Property
    Public ReadOnly Property Prospectus_Visible As Boolean
        Get
            ' Maps the visibility mode for this key to a Boolean: NeverVisible and any value not
            ' listed hide the field, while AlwaysVisible and UseRulesToCheckForVisibility both
            ' show it.
            Select Case UserCodeCheckVisibility("Prospectus")
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseRulesToCheckForVisibility
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    'ProspectusDsc Property
    Public ReadOnly Property ProspectusDsc As String Implements ILKProspectusViewModel.ProspectusDsc
        Get
            ' In design mode this yields the literal sample text, so ProspectusDsc_Visible and
            ' DisplayName see a non-empty value while designing.
            If Bootstrapper.isDesignMode OrElse LKProspectusModel Is Nothing Then Return "(ProspectusDsc Value)" Else Return LKProspectusModel.ProspectusDsc
        End Get
    End Property

    'ProspectusDsc_Label Property
    Public ReadOnly Property ProspectusDsc_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("ProspectusDsc", s) Then s = Language.GetLanguageString("ProspectusDsc", "Prospectus")
            Return s
        End Get
    End Property

    'ProspectusDsc_Visible Property
    Public ReadOnly Property ProspectusDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseRulesToCheckForVisibility
                    ' Under the rules mode the field is shown only when it has text. For example,
                    ' a loaded model with an empty ProspectusDsc hides it, while with no model the
                    ' literal text from the ProspectusDsc getter keeps it visible.
                    If ProspectusDsc = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    'ServiceType Property
    Public ReadOnly Property ServiceType As Guid Implements ILKProspectusViewModel.ServiceType
        Get
            If Bootstrapper.isDesignMode OrElse LKProspectusModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") Else Return LKProspectusModel.ServiceType
        End Get
    End Property

    'ServiceType_Label Property
    Public ReadOnly Property ServiceType_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("ServiceType", s) Then s = Language.GetLanguageString("ServiceType", "Service Type")
            Return s
        End Get
    End Property

    'ServiceType_Visible Property
    Public ReadOnly Property ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseRulesToCheckForVisibility
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    'Publish Property
    Public ReadOnly Property Publish As Boolean Implements ILKProspectusViewModel.Publish
        Get
            ' With no model, or in design mode, the record reads as unpublished; Archive below
            ' likewise reads as not archived.
            If Bootstrapper.isDesignMode OrElse LKProspectusModel Is Nothing Then Return False Else Return LKProspectusModel.Publish
        End Get
    End Property

    'Publish_Label Property
    Public ReadOnly Property Publish_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("Publish", s) Then s = Language.GetLanguageString("Publish", "Publish")
            Return s
        End Get
    End Property

    'Publish_Visible Property
    Public ReadOnly Property Publish_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Publish")
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseRulesToCheckForVisibility
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    'Archive Property
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If Bootstrapper.isDesignMode OrElse LKProspectusModel Is Nothing Then Return False Else Return LKProspectusModel.Archive
        End Get
    End Property

    'Archive_Label Property
    Public ReadOnly Property Archive_Label As String
        Get
            Dim s As String = ""
            If Not UserGetLabelDsc("Archive", s) Then s = Language.GetLanguageString("Archive", "Archive")
            Return s
        End Get
    End Property

    'Archive_Visible Property
    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseRulesToCheckForVisibility
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            ' Uses the abbreviation from the base class when it is non-empty; otherwise one is
            ' derived from DisplayName, which may itself have fallen back to ProspectusDsc.
            Dim s As String = Me.GetAbbrv
            If s = "" Then s = CoreFunctions.GetAbbreviation(Me.DisplayName)
            Return s
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        'Description of the lookup item to be returned.
        Get
            ' The base display name takes priority; if it is empty the prospectus description is
            ' shown, so an item with neither has an empty name.
            Dim s As String = Me.GetDisplayName
            If s = "" Then s = Me.ProspectusDsc
            Return s
        End Get
    End Property

    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
        'Loads the selected lookup item into a model property, from which the display name will be set.

        'Access the proxy.
        Dim Proxy = New DataProxy.ProspectusProxy
        ' Asks the proxy for the lookup item with this ID, passing False as the second argument.
        ' On failure the reply is converted and returned at once, and LKProspectusModel keeps its
        ' previous value.
        Dim ServerReply = Await Proxy.ProspectusLookupItemAsync(ID, False)
        If ServerReply.Success = False Then
            Return ServerReply.ToServerReplyContext
        End If

        ' Replacing the model makes the value properties, DisplayName and AbbrvDsc read the new
        ' record; the caller then gets a new ServerReplyContext.
        Me.LKProspectusModel = ServerReply.Model

        Return New ServerReplyContext

    End Function


End Class
