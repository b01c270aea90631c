' Wraps an area model for binding, exposing its ID, description and archive flag plus per-field
' label text and visibility flags that user settings can override. Each model-backed getter
' returns a fixed value while Bootstrapper.isDesignMode is set or LKAreaModel is Nothing, so
' bindings work before a model is loaded. GetItem loads the model through the area proxy, and
' DisplayName and AbbrvDsc derive from AreaDsc unless user-set values exist.
Imports Tortenix.Core.ViewModels


Public Class LKAreaViewModel
    Inherits LKBaseViewModel
    Implements ILKAreaViewModel


#Region " Property Declarations "
    ''' <summary>
    ''' Stays Nothing until GetItem succeeds or a caller assigns it; every model-backed getter
    ''' checks for that.
    ''' </summary>
    Public Property LKAreaModel As Models.LKAreaModel Implements ILKAreaViewModel.LKAreaModel

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Design mode is checked first, so a designer never touches the model, and a missing
            ' model yields this fixed Guid instead of an exception.
            If Bootstrapper.isDesignMode OrElse LKAreaModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKAreaModel.ID
            End If
        End Get
    End Property

    Public ReadOnly Property Area_Label() As String
        Get
            Dim strArea_Label As String = ""

            ' User-defined label text wins; only when UserGetLabelDsc reports False does the text
            ' from Language.GetLanguageString apply.
            If Not UserGetLabelDsc("Area", strArea_Label) Then
                strArea_Label = Language.GetLanguageString("Area", "Area")
            End If

            Return strArea_Label
        End Get
    End Property

    Public ReadOnly Property Area_Visible() As Boolean
        Get
            ' Hidden still returns True; only Collapsed and any unlisted value give False.
            Select Case UserCodeCheckVisibility("Area")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AreaDsc() As String Implements ILKAreaViewModel.AreaDsc
        Get
            If Bootstrapper.isDesignMode OrElse LKAreaModel Is Nothing Then
                Return "(AreaDsc Value)"
            Else
                Return LKAreaModel.AreaDsc
            End If
        End Get
    End Property

    Public ReadOnly Property AreaDsc_Label() As String
        Get
            Dim strAreaDsc_Label As String = ""

            If Not UserGetLabelDsc("AreaDsc", strAreaDsc_Label) Then
                strAreaDsc_Label = Language.GetLanguageString("AreaDsc", "Area")
            End If

            Return strAreaDsc_Label
        End Get
    End Property

    Public ReadOnly Property AreaDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AreaDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    ' Unlike the other fields, Visible also needs a description: VB's = treats
                    ' Nothing as equal to an empty string, so a missing or empty AreaDsc gives
                    ' False, while in design mode the fixed text keeps it True.
                    If AreaDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If

                Case Else : Return False
            End Select
        End Get
    End Property


    Public Overrides ReadOnly Property Archive() As Boolean
        Get
            ' Without a model, or in design mode, the item reports not archived.
            If Bootstrapper.isDesignMode OrElse LKAreaModel Is Nothing Then
                Return False
            Else
                Return LKAreaModel.Archive
            End If
        End Get
    End Property

    Public ReadOnly Property Archive_Label() As String
        Get
            Dim strArchive_Label As String = ""

            If Not UserGetLabelDsc("Archive", strArchive_Label) Then
                strArchive_Label = Language.GetLanguageString("Archive", "Archive")
            End If

            Return strArchive_Label
        End Get
    End Property

    Public ReadOnly Property Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region


#Region " Custom Properties "

    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            ' A non-empty GetAbbrv value wins; otherwise the abbreviation is derived from
            ' DisplayName, which itself falls back to AreaDsc.
            Dim m_abbrv As String = GetAbbrv()

            If m_abbrv = "" Then
                m_abbrv = Core.CoreFunctions.GetAbbreviation(DisplayName)
            End If

            Return m_abbrv
        End Get
    End Property


    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim m_DisplayName As String = GetDisplayName() 'Allow User-Set DisplayNames to take precedence

            If m_DisplayName = "" Then
                ' With no user-set name the description is used, including the fixed design-mode
                ' text when no model is loaded.
                m_DisplayName = AreaDsc
            End If

            Return m_DisplayName
        End Get
    End Property

#End Region

#Region " Service Broker Calls "

    Public Overloads Async Function GetItem(ID As Guid) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)

        Dim Proxy As New DataProxy.AreaProxy()
        Dim Reply = Await Proxy.AreaLookupItemAsync(ID, False)

        ' On failure the converted reply is returned and LKAreaModel keeps its previous value; on
        ' success the model is replaced and a new ServerReplyContext is returned instead of the
        ' reply.
        If Not Reply.Success Then Return Reply.ToServerReplyContext
        LKAreaModel = Reply.Model

        Return New Tortenix.Xperios.Core.ServerReplyContext()

    End Function


#End Region

End Class
