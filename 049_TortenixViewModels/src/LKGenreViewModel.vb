' Exposes one genre lookup record to the UI by wrapping an LKGenreModel. Each data property reads
' from the wrapped model, or returns a fixed placeholder when the designer is running or no model
' has been set, so bindings never dereference a missing model. For each field, a _Label property
' uses the user's label from UserGetLabelDsc and otherwise asks Language for the text, and a
' _Visible property maps the result of UserCodeCheckVisibility to a Boolean. GetItem fills the
' model from the server through GenreProxy.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.DataProxy
Imports System.Threading.Tasks


''' <summary>
''' Instances are built either by LKGenreViewModelCollection.LoadLookupItemsAsync, which sets the
''' model and parent directly, or on their own and then filled with GetItem.
''' </summary>
Public Class LKGenreViewModel
    Inherits LKBaseViewModel
    Implements ILKGenreViewModel

#Region "Properties"

    Public Property LKGenreModel As LKGenreModel Implements ILKGenreViewModel.LKGenreModel
    ''' <summary>
    ''' Overrides the base ID so that collection lookups such as RefreshModifiedItem can match items
    ''' by the model's key; in design mode or without a model it returns a fixed ID instead.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            If Bootstrapper.isDesignMode OrElse (LKGenreModel Is Nothing) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return LKGenreModel.ID
        End Get
    End Property



    Public ReadOnly Property Genre_Label As String
        Get
            Dim value As String = ""
            ' The Language text under the key "Genre" is used only when UserGetLabelDsc reports
            ' False; otherwise value is returned as UserGetLabelDsc left it.
            If UserGetLabelDsc("Genre", value) = False Then
                value = Language.GetLanguageString("Genre", "Genre")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property Genre_Visible() As Boolean
        Get
            Dim value As Boolean = False
            ' Hidden maps to False, and Visible and Required map to True; any other result falls
            ' through to the default False held in value.
            Select Case UserCodeCheckVisibility("Genre")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Required : Return True
            End Select
            Return value
        End Get
    End Property

    Public ReadOnly Property GenreDsc As String Implements ILKGenreViewModel.GenreDsc
        Get
            If Bootstrapper.isDesignMode OrElse (LKGenreModel Is Nothing) Then
                Return "(GenreDsc Value)"
            End If
            Return LKGenreModel.GenreDsc
        End Get
    End Property

    Public ReadOnly Property GenreDsc_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("GenreDsc", value) = False Then
                value = Language.GetLanguageString("GenreDsc", "Genre")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property GenreDsc_Visible() As Boolean
        Get
            Dim value As Boolean = False
            Select Case UserCodeCheckVisibility("GenreDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                ' Under Required the field is shown only when GenreDsc has text, so Required with
                ' a blank description returns False.
                Case TortenixCoreEnums.CheckVisibilityEnum.Required : If Me.GenreDsc = "" Then Return False
                        Return True
            End Select
            Return value
        End Get
    End Property

    Public Overrides ReadOnly Property Archive As Boolean
        Get
            ' Archive overrides the base so that collection filters and SetSelected can leave out
            ' archived genres; with no model it reports not archived.
            If Bootstrapper.isDesignMode OrElse (LKGenreModel Is Nothing) Then
                Return False
            End If
            Return LKGenreModel.Archive
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Archive", value) = False Then
                value = Language.GetLanguageString("Archive", "Archive")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property Archive_Visible() As Boolean
        Get
            Dim value As Boolean = False
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Required : Return True
            End Select
            Return value
        End Get
    End Property

    Public ReadOnly Property Position As Integer Implements ILKGenreViewModel.Position
        Get
            ' Design mode returns 1 rather than 0, so under Required Position_Visible still shows
            ' the field in the designer.
            If Bootstrapper.isDesignMode OrElse (LKGenreModel Is Nothing) Then
                Return 1
            End If
            Return LKGenreModel.Position
        End Get
    End Property

    Public ReadOnly Property Position_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Position", value) = False Then
                value = Language.GetLanguageString("Position", "Position")
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property Position_Visible() As Boolean
        Get
            Dim value As Boolean = False
            Select Case UserCodeCheckVisibility("Position")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                ' Required hides the field when Position is 0: a genre with Position 3 is shown,
                ' and one with Position 0 is not.
                Case TortenixCoreEnums.CheckVisibilityEnum.Required : If Position = 0 Then Return False
                        Return True
            End Select
            Return value
        End Get
    End Property

    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            ' The abbreviation from GetAbbrv wins; only when it yields no text is one built from
            ' DisplayName, which can itself fall back to GenreDsc.
            Dim abbrev = GetAbbrv()
            If abbrev = "" Then
                abbrev = CoreFunctions.GetAbbreviation(Me.DisplayName)
            End If
            Return abbrev
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' A name from GetDisplayName wins; otherwise GenreDsc is used, which in design mode is
            ' the placeholder text.
            Dim displayNameValue = GetDisplayName()
            If displayNameValue = "" Then
                displayNameValue = Me.GenreDsc
            End If
            Return displayNameValue
        End Get
    End Property

#End Region

#Region "Public Functions"

    ''' <summary>
    ''' Loads a single genre by ID through GenreProxy. On failure the reply is converted and
    ''' returned, and LKGenreModel keeps its previous value. On success the model is replaced and a
    ''' new ServerReplyContext is returned, so later reads of the properties use the fetched record.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
        Dim p = New GenreProxy()
        Dim reply = Await p.GenreLookupItemAsync(ID, False)
        If Not reply.Success Then Return reply.ToServerReplyContext
        Me.LKGenreModel = reply.Model
        Return New ServerReplyContext
    End Function

#End Region

End Class
