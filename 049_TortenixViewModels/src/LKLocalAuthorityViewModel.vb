' Wraps a single local-authority lookup record for binding, exposing its description, number and
' archive flag, each with its own label text and visibility flag. Value properties read from
' LKLocalAuthorityModel and return placeholder text or defaults in design mode or while no model
' is attached, so bindings can be read before data arrives. Labels prefer a user-defined caption
' and otherwise use a language string with built-in default text. GetItem fetches one record by ID
' through the data proxy and attaches it as the model; DisplayName and AbbrvDsc fall back to
' values derived from the description.
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.DataProxy
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models


Public Class LKLocalAuthorityViewModel
    Inherits LKBaseViewModel
    Implements ILKLocalAuthorityViewModel

    ' Model
    Property LKLocalAuthorityModel As LKLocalAuthorityModel Implements ILKLocalAuthorityViewModel.LKLocalAuthorityModel

#Region "Properties"

    ' Properties
    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Returns a fixed Guid instead of reading the model in design mode or before a model
            ' is set, so the getter never dereferences a missing model.
            If Bootstrapper.isDesignMode OrElse LKLocalAuthorityModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKLocalAuthorityModel.ID
        End Get
    End Property

    ' Labels & Visibility
    Public ReadOnly Property LocalAuthority_Label() As String
        Get
            Dim Result As String = ""
            ' When UserGetLabelDsc reports success, the text it placed in Result is used;
            ' otherwise the language lookup supplies the caption, defaulting to the English text
            ' given here.
            If UserGetLabelDsc("LocalAuthority", Result) = False Then Result = Language.GetLanguageString("LocalAuthority", "Local Authority")
            Return Result
        End Get
    End Property
    Public ReadOnly Property LocalAuthority_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LocalAuthority")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True
                ' This field has no value of its own to test, so VisibleContainsData shows it
                ' unconditionally, unlike the description and number fields.
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleContainsData : Return True
                ' Any other visibility setting hides the field.
                Case Else : Return False
            End Select
        End Get

    End Property
    Public ReadOnly Property LocalAuthorityDsc() As String Implements ILKLocalAuthorityViewModel.LocalAuthorityDsc
        Get
            ' The placeholder text appears only in design mode or before a model is attached,
            ' letting designers see the field.
            If Bootstrapper.isDesignMode OrElse LKLocalAuthorityModel Is Nothing Then Return "(LocalAuthorityDsc Value)"
            Return LKLocalAuthorityModel.LocalAuthorityDsc
        End Get
    End Property
    Public ReadOnly Property LocalAuthorityDsc_Label() As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("LocalAuthorityDsc", Result) = False Then Result = Language.GetLanguageString("LocalAuthorityDsc", "Local Authority")
            Return Result
        End Get
    End Property
    Public ReadOnly Property LocalAuthorityDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LocalAuthorityDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True
                ' Hides the field when the description is empty, e.g. a record with
                ' LocalAuthorityDsc = "" is hidden under VisibleContainsData but shown under
                ' AlwaysVisible.
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleContainsData : If LocalAuthorityDsc = "" Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property LocalAuthorityNo() As String Implements ILKLocalAuthorityViewModel.LocalAuthorityNo
        Get
            If Bootstrapper.isDesignMode OrElse LKLocalAuthorityModel Is Nothing Then Return "(LocalAuthorityNo Value)"
            Return LKLocalAuthorityModel.LocalAuthorityNo
        End Get
    End Property
    Public ReadOnly Property LocalAuthorityNo_Label() As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("LocalAuthorityNo", Result) = False Then Result = Language.GetLanguageString("LocalAuthorityNo", "Local Authority No")
            Return Result
        End Get
    End Property
    Public ReadOnly Property LocalAuthorityNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LocalAuthorityNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True
                ' Same rule as the description: an empty number hides the field only under
                ' VisibleContainsData.
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleContainsData : If LocalAuthorityNo = "" Then Return False Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    Public Overrides ReadOnly Property Archive() As Boolean
        Get
            ' Without a model the record is treated as not archived.
            If Bootstrapper.isDesignMode OrElse LKLocalAuthorityModel Is Nothing Then Return False
            Return LKLocalAuthorityModel.Archive
        End Get
    End Property
    Public ReadOnly Property Archive_Label() As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("Archive", Result) = False Then Result = Language.GetLanguageString("Archive", "Archive")
            Return Result
        End Get
    End Property
    Public ReadOnly Property Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True
                ' Like LocalAuthority, this boolean field is shown unconditionally under
                ' VisibleContainsData.
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleContainsData : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region ' Properties


#Region "Functions"
    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            ' Chain of fallbacks: a custom abbreviation wins; if it is empty, the abbreviation is
            ' derived from DisplayName, which itself may come from LocalAuthorityDsc.
            Dim Result As String = GetAbbrv()
            If Result = "" Then Result = CoreFunctions.GetAbbreviation(DisplayName)
            Return Result
        End Get
    End Property
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim Result As String = GetDisplayName()
            ' With no custom display name, the description becomes the display text, so a record
            ' described "North District" displays as that.
            If Result = "" Then Result = LocalAuthorityDsc
            Return Result
        End Get
    End Property

#End Region ' Functions


#Region "Data Functions"

    ''' <summary>
    ''' Triggers the loading of an item into the data model
    ''' </summary>
    ''' <remarks></remarks>
    Public Async Function GetItem(ByVal ID As Guid) As Task(Of ServerReplyContext)
        ' A new proxy is created for each call, so nothing is held between fetches.
        Dim Proxy As New LocalAuthorityProxy
        Dim Reply = Await Proxy.LocalAuthorityLookupItemAsync(ID, False)
        If Reply.Success Then
            ' Only a successful reply replaces the model; on failure the previous model stays
            ' attached.
            LKLocalAuthorityModel = Reply.Model
            ' Success is signalled by an empty ServerReplyContext rather than the proxy's reply.
            Return New ServerReplyContext
        Else
            ' On failure the proxy's reply is converted so the caller receives its error details.
            Return Reply.ToServerReplyContext
        End If
    End Function

#End Region ' Data Functions

End Class
