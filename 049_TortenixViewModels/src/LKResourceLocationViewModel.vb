' Wraps one resource location lookup model for display, exposing its ID, description and archive
' flag along with a localized label and a visibility flag for each field. The value getters return
' fixed values in design mode or while no model is loaded, so bindings never dereference a missing
' model. GetItem fills the model through the resource location proxy. DisplayName and AbbrvDsc are
' derived from the description only when the base class supplies nothing. Each label comes from
' UserGetLabelDsc first and from the language table otherwise.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.DataProxy
Imports Tortenix.Models
Public Class LKResourceLocationViewModel
    Inherits LKBaseViewModel
    Implements ILKResourceLocationViewModel

    ''' <summary>
    ''' Stays Nothing until GetItem or the owning collection assigns it, which is why ID,
    ''' ResourceLocationDsc and Archive each check it before reading.
    ''' </summary>
    Public Property LKResourceLocationModel As LKResourceLocationModel Implements ILKResourceLocationViewModel.LKResourceLocationModel

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Design mode is checked before the model, so a designer gets a fixed Guid even when
            ' no data has been bootstrapped.
            If (Bootstrapper.isDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If (LKResourceLocationModel Is Nothing) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKResourceLocationModel.ID
        End Get
    End Property

#Region "Properties"

    Public ReadOnly Property ResourceLocation_Label As String
        Get
            Dim LabelDsc As String = ""
            ' When UserGetLabelDsc returns True, the LabelDsc it leaves is returned as it stands.
            ' Only on False does the language table supply the text, with the given English
            ' default.
            If Not UserGetLabelDsc("ResourceLocation", LabelDsc) Then

                LabelDsc = Language.GetLanguageString("ResourceLocation", "Resource Location")
            End If

            Return LabelDsc

        End Get
    End Property

    Public ReadOnly Property ResourceLocation_Visible As Boolean
        Get
            ' Disabled still counts as visible here. Only Hidden or an unlisted result hides the
            ' field.
            Select Case UserCodeCheckVisibility("ResourceLocation")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Enabled
                    Return True
                Case CheckVisibilityEnum.Disabled
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ResourceLocationDsc As String Implements ILKResourceLocationViewModel.ResourceLocationDsc
        Get
            If (Bootstrapper.isDesignMode) Then
                Return "(ResourceLocationDsc Value)"
            End If
            If (LKResourceLocationModel Is Nothing) Then Return "(ResourceLocationDsc Value)"
            Return LKResourceLocationModel.ResourceLocationDsc
        End Get
    End Property

    Public ReadOnly Property ResourceLocationDsc_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("ResourceLocationDsc", LabelDsc) Then

                LabelDsc = Language.GetLanguageString("ResourceLocationDsc", "Resource Location")
            End If

            Return LabelDsc

        End Get
    End Property

    Public ReadOnly Property ResourceLocationDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceLocationDsc")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Enabled
                    Return True
                Case CheckVisibilityEnum.Disabled
                    ' Unlike the other fields, a disabled description is hidden when empty. For
                    ' example, a description of "" under Disabled gives False, while "Main Store"
                    ' gives True.
                    If (ResourceLocationDsc = "") Then
                        Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If (Bootstrapper.isDesignMode) Then
                Return False
            End If
            If (LKResourceLocationModel Is Nothing) Then Return False
            Return LKResourceLocationModel.Archive
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Archive", LabelDsc) Then

                LabelDsc = Language.GetLanguageString("Archive", "Archive")
            End If

            Return LabelDsc

        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case CheckVisibilityEnum.Hidden
                    Return False
                Case CheckVisibilityEnum.Enabled
                    Return True
                Case CheckVisibilityEnum.Disabled
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            ' The base-class abbreviation wins. If it is empty, one is computed from DisplayName,
            ' which may itself have fallen back to the description.
            Dim Tmp As String = GetAbbrv()
            If (Tmp = "") Then
                Tmp = CoreFunctions.GetAbbreviation(DisplayName)
            End If
            Return Tmp
        End Get
    End Property

#End Region
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim tmp As String = GetDisplayName()
            ' An empty base display name falls back to the description, so with no model loaded
            ' the name becomes "(ResourceLocationDsc Value)".
            If (tmp = "") Then
                tmp = ResourceLocationDsc
            End If
            Return tmp
        End Get
    End Property


    ''' <summary>
    ''' Fetches one item by ID. On failure the current model is kept and the proxy reply is
    ''' converted and returned. On success the model is replaced and a new ServerReplyContext is
    ''' returned.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
        Dim ResourceLocationProxy As New ResourceLocationProxy()
        Dim Reply As ServerLKModelReplyContext(Of LKResourceLocationModel) = Await ResourceLocationProxy.ResourceLocationLookupItemAsync(ID, False)

        If (Reply.Success = False) Then
            Return Reply.ToServerReplyContext()
        End If

        ' A plain auto-property assignment, so no property change is raised here for the bound
        ' values.
        Me.LKResourceLocationModel = Reply.Model

        Return New ServerReplyContext

    End Function

End Class
