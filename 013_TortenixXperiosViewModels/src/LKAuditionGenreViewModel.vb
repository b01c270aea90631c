' Wraps an audition-genre record for display, exposing its ID, audition and genre Guids along with
' a label and a visibility flag for each field. The record is kept in the base class's LKBaseModel
' slot. The Guid getters fall back to a fixed Guid in design mode or before a record is set.
' Labels and visibility are resolved by field name through base class user checks, with language
' strings as the fallback. EnsureItemLoadedAsync fetches the record from the proxy only when none
' is held, so callers await it before reading field values.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Public Class LKAuditionGenreViewModel
    Inherits LKBaseViewModel

    Implements ILKAuditionGenreViewModel

    Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The value lives in the base class's LKBaseModel, so this property and the base always see
    ''' the same record; setting it here also raises PropertyChanged under this property's name.
    ''' </summary>
    Public Property LKAuditionGenreModel As LKAuditionGenreModel Implements ILKAuditionGenreViewModel.LKAuditionGenreModel
        Get
            Return Me.LKBaseModel
        End Get
        Set(value As LKAuditionGenreModel)
            Me.LKBaseModel = value
            RaisePropertyChanged(NameOf(Me.LKAuditionGenreModel))
        End Set
    End Property

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Design mode is tested first, so a designer gets the fixed Guid without touching the
            ' model; a missing model gives the same fixed value instead of a null dereference.
            Return If(Bootstrapper.IsDesignMode OrElse Me.LKAuditionGenreModel Is Nothing,
                System.Guid.Parse("00000000-0000-0000-0000-000000000000"),
                Me.LKAuditionGenreModel.ID)
        End Get
    End Property


    Public ReadOnly Property AuditionGenre_Label() As String
        Get
            Dim repval As String = ""
            ' UserGetLabelDsc fills repval by reference and returns True when a user label exists;
            ' only on False is the language string looked up, with "Audition Genre" as its default
            ' text.
            If Not Me.UserGetLabelDsc("AuditionGenre", repval) Then
                repval = XperiosLanguage.GetLanguageString("AuditionGenre", "Audition Genre")
            End If
            Return repval
        End Get
    End Property

    Public ReadOnly Property AuditionGenre_Visible() As Boolean
        Get
            ' Hide gives False, while Show and Notspecified both give True, so a field shows
            ' unless it is hidden; any other enum value falls to Case Else and is hidden.
            Select Case Me.UserCodeCheckVisibility("AuditionGenre")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Audition As Guid Implements ILKAuditionGenreViewModel.Audition
        Get
            Return If(Bootstrapper.IsDesignMode OrElse Me.LKAuditionGenreModel Is Nothing,
                System.Guid.Parse("00000000-0000-0000-0000-000000000000"),
                Me.LKAuditionGenreModel.Audition)
        End Get
    End Property

    Public ReadOnly Property Audition_Label() As String
        Get
            Dim repval As String = ""
            If Not Me.UserGetLabelDsc("Audition", repval) Then
                repval = XperiosLanguage.GetLanguageString("Audition", "Audition")
            End If
            Return repval
        End Get
    End Property

    Public ReadOnly Property Audition_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Audition")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Genre As Guid Implements ILKAuditionGenreViewModel.Genre
        Get
            Return If(Bootstrapper.IsDesignMode OrElse Me.LKAuditionGenreModel Is Nothing,
                System.Guid.Parse("00000000-0000-0000-0000-000000000000"),
                Me.LKAuditionGenreModel.Genre)
        End Get
    End Property

    Public ReadOnly Property Genre_Label() As String
        Get
            Dim repval As String = ""
            If Not Me.UserGetLabelDsc("Genre", repval) Then
                repval = XperiosLanguage.GetLanguageString("Genre", "Genre")
            End If
            Return repval
        End Get
    End Property

    Public ReadOnly Property Genre_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Genre")
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' The name is recomputed by GetDisplayName on every read rather than stored.
            Return GetDisplayName()
        End Get
    End Property

    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        ' Loading happens only when no record is held; an already-set model is kept whatever ID is
        ' passed, and the call then just returns a fresh reply.
        If Me.LKAuditionGenreModel Is Nothing Then
            Dim svREply = Await New AuditionGenreProxy().AuditionGenreLookupItemAsync(ID)
            ' On failure the model stays Nothing and the proxy's reply is converted and returned,
            ' so callers must check that reply before using the field values.
            If Not svREply.Success Then
                Return svREply.ToServerReplyContext()
            End If
            ' Assigning through the property raises PropertyChanged, so bound views refresh once
            ' the record arrives.
            Me.LKAuditionGenreModel = svREply.Model
        End If
        ' A new ServerReplyContext signals success here, whether the record was just fetched or
        ' was already present.
        Return New ServerReplyContext
    End Function
End Class
