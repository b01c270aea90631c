' Wraps one disability lookup record for display, exposing its description, notes flag and archive
' flag, each with a localized label and a visibility flag. Every value property reads
' LKDisabilityModel and returns fixed values in design mode or while no model is loaded. The model
' is set either by a collection after a bulk load or by GetItem, which fetches one record by ID
' through the data proxy. DisplayName and AbbrvDsc fall back to the description when the base
' class supplies nothing.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Public Class LKDisabilityViewModel
    Inherits LKBaseViewModel
    Implements ILKDisabilityViewModel


    ''' <summary>
    ''' The value properties below read from this record. It is Nothing until something assigns it,
    ''' such as GetItem or the collection loader.
    ''' </summary>
    Public Property LKDisabilityModel As Tortenix.Models.LKDisabilityModel Implements ILKDisabilityViewModel.LKDisabilityModel

#Region "Custom Properties"
    Public Overrides ReadOnly Property ID As Guid
        Get
            ' In design mode, or before a model is loaded, this returns a fixed Guid without
            ' touching the model, so designers and early bindings do not dereference Nothing.
            Return If(Bootstrapper.isDesignMode OrElse LKDisabilityModel Is Nothing, Guid.Parse("00000000-0000-0000-0000-000000000000"), LKDisabilityModel.ID)
        End Get
    End Property

#Region "Disability"
    Public ReadOnly Property Disability_Label As String
        Get
            Dim tmpString As String = ""
            ' UserGetLabelDsc gets the first chance to supply the label through tmpString. Only
            ' when it reports False is the localized string looked up, with "Disability" as the
            ' default text.
            If UserGetLabelDsc("Disability", tmpString) = False Then
                tmpString = Language.GetLanguageString("Disability", "Disability")
            End If
            Return tmpString
        End Get
    End Property

    Public ReadOnly Property Disability_Visible As Boolean
        Get
            ' UserConfiguration, and any value not listed below, make the field hidden.
            Select Case UserCodeCheckVisibility("Disability")
                Case TortenixCoreEnums.CheckVisibilityEnum.UserConfiguration
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "DisabilityDsc"
    Public ReadOnly Property DisabilityDsc As String Implements ILKDisabilityViewModel.DisabilityDsc
        Get
            ' Design mode shows the literal "(DisabilityDsc Value)" so the designer renders
            ' visible text instead of an empty field.
            Return If(Bootstrapper.isDesignMode OrElse LKDisabilityModel Is Nothing, "(DisabilityDsc Value)", LKDisabilityModel.DisabilityDsc)
        End Get
    End Property

    Public ReadOnly Property DisabilityDsc_Label As String
        Get
            Dim tmpString As String = ""
            If UserGetLabelDsc("DisabilityDsc", tmpString) = False Then
                tmpString = Language.GetLanguageString("DisabilityDsc", "Disability")
            End If
            Return tmpString
        End Get
    End Property

    Public ReadOnly Property DisabilityDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DisabilityDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.UserConfiguration
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    If DisabilityDsc = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "RequiresAdditionalNotes"
    Public ReadOnly Property RequiresAdditionalNotes As Boolean Implements ILKDisabilityViewModel.RequiresAdditionalNotes
        Get
            ' Without a model, the flag reads as False, meaning no additional notes are required.
            Return If(Bootstrapper.isDesignMode OrElse LKDisabilityModel Is Nothing, False, LKDisabilityModel.RequiresAdditionalNotes)
        End Get
    End Property

    Public ReadOnly Property RequiresAdditionalNotes_Label As String
        Get
            Dim tmpString As String = ""
            If UserGetLabelDsc("RequiresAdditionalNotes", tmpString) = False Then
                tmpString = Language.GetLanguageString("RequiresAdditionalNotes", "Requires Additional Notes")
            End If
            Return tmpString
        End Get
    End Property

    Public ReadOnly Property RequiresAdditionalNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RequiresAdditionalNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.UserConfiguration
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Archive"
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            ' The collection's filters read this override to drop archived items. Without a model,
            ' an item counts as not archived and stays in the list.
            Return If(Bootstrapper.isDesignMode OrElse LKDisabilityModel Is Nothing, False, LKDisabilityModel.Archive)
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim tmpString As String = ""
            If UserGetLabelDsc("Archive", tmpString) = False Then
                tmpString = Language.GetLanguageString("Archive", "Archive")
            End If
            Return tmpString
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.UserConfiguration
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysShow
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysHide
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            ' The base GetAbbrv result is used first, then an abbreviation built from DisplayName,
            ' which may itself come from DisabilityDsc. In Visual Basic a Nothing string compares
            ' equal to "", so Nothing also triggers the fallback.
            Dim tmpAbbrv As String = GetAbbrv()
            If tmpAbbrv = "" Then tmpAbbrv = CoreFunctions.GetAbbreviation(DisplayName)
            Return tmpAbbrv
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' The base display name wins when it is set. For example, an empty GetDisplayName with
            ' description "Hearing" yields "Hearing".
            Dim tmpDispname As String = GetDisplayName()
            If tmpDispname = "" Then tmpDispname = DisabilityDsc
            Return tmpDispname
        End Get
    End Property

#End Region


#Region "Implements ILKDisabilityViewModel"

    ''' <summary>
    ''' Fetches a single record by ID through a new DisabilityProxy. On failure, the proxy reply is
    ''' converted and returned, and the current model is left unchanged. On success, the model is
    ''' replaced and a new ServerReplyContext is returned, so callers should await this before
    ''' reading the value properties.
    ''' </summary>
    <DebuggerStepThrough> Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
        Dim dp As New Tortenix.DataProxy.DisabilityProxy
        Dim srcRV As ServerLKModelReplyContext(Of LKDisabilityModel) = Await dp.DisabilityLookupItemAsync(ID)
        If srcRV.Success = False Then
            Return srcRV.ToServerReplyContext
        Else
            LKDisabilityModel = srcRV.Model
            Return New ServerReplyContext
        End If
    End Function


#End Region

End Class
