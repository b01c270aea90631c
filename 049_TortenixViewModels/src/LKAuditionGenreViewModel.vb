' Wraps one audition-genre lookup record for display, exposing its ID, Audition and Genre keys
' and, for each field, a label and a visibility flag drawn from user settings. GetItem fetches the
' record through AuditionGenreProxy and stores it in LKAuditionGenreModel, and every key property
' reads from that model. Until a model is set, or while the designer runs, the key properties
' return the same fixed parsed Guid. Labels prefer a user-defined text and fall back to the
' language table. AbbrvDsc and DisplayName are built by base-class helpers.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models


Public Class LKAuditionGenreViewModel
    Inherits LKBaseViewModel
    Implements ILKAuditionGenreViewModel

    ''' <summary>
    ''' Set either by GetItem or by the collection that builds this view model; null until then,
    ''' which the key properties check before reading it.
    ''' </summary>
    Public Property LKAuditionGenreModel As LKAuditionGenreModel Implements ILKAuditionGenreViewModel.LKAuditionGenreModel


    Public Overrides ReadOnly Property ID As System.Guid
        Get
            ' Design mode is tested first, so the designer never reads the model.
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' A missing model gives the same Guid as design mode instead of throwing.
                If Me.LKAuditionGenreModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                Return Me.LKAuditionGenreModel.ID
            End If
        End Get
    End Property


    Public ReadOnly Property AuditionGenre_Label As String
        Get
            Dim retStr As String = ""
            ' UserGetLabelDsc fills retStr by reference when a user label exists; only when it
            ' returns False is the language string used, with "Audition Genre" as its default
            ' text.
            If Not UserGetLabelDsc("AuditionGenre", retStr) Then
                retStr = Language.GetLanguageString("AuditionGenre", "Audition Genre")
            End If
            Return retStr
        End Get

    End Property

    Public ReadOnly Property AuditionGenre_Visible As Boolean
        Get

            ' Codes 1 and 2 both show the field; 0 and any other code, e.g. 3 or -1, hide it.
            Select Case UserCodeCheckVisibility("AuditionGenre")

                Case 0 : Return False
                Case 1 : Return True
                Case 2 : Return True
                Case Else : Return False

            End Select

        End Get
    End Property


    Public ReadOnly Property Audition() As Guid Implements ILKAuditionGenreViewModel.Audition
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Same null guard as ID, so a view model without a model shows no Audition key.
                If Me.LKAuditionGenreModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                Return Me.LKAuditionGenreModel.Audition
            End If
        End Get
    End Property

    Public ReadOnly Property Audition_Label As String
        Get
            Dim retStr As String = ""
            ' Same order as the other labels: user label first, then the language string keyed on
            ' "Audition".
            If Not UserGetLabelDsc("Audition", retStr) Then
                retStr = Language.GetLanguageString("Audition", "Audition")
            End If
            Return retStr
        End Get

    End Property

    Public ReadOnly Property Audition_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Audition")

                Case 0 : Return False
                Case 1 : Return True
                Case 2 : Return True
                Case Else : Return False

            End Select

        End Get
    End Property


    Public ReadOnly Property Genre() As Guid Implements ILKAuditionGenreViewModel.Genre
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The Genre key follows the same design-mode and null rules as Audition.
                If Me.LKAuditionGenreModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                Return Me.LKAuditionGenreModel.Genre
            End If
        End Get
    End Property

    Public ReadOnly Property Genre_Label As String
        Get
            Dim retStr As String = ""
            If Not UserGetLabelDsc("Genre", retStr) Then
                retStr = Language.GetLanguageString("Genre", "Genre")
            End If
            Return retStr
        End Get

    End Property

    Public ReadOnly Property Genre_Visible As Boolean
        Get

            ' Same visibility mapping as AuditionGenre, keyed on "Genre".
            Select Case UserCodeCheckVisibility("Genre")

                Case 0 : Return False
                Case 1 : Return True
                Case 2 : Return True
                Case Else : Return False

            End Select

        End Get
    End Property

    Public Overrides ReadOnly Property AbbrvDsc() As String

        Get
            Dim retStr As String = GetAbbrv()
            ' The derived abbreviation is used only when GetAbbrv yields nothing, so a configured
            ' abbreviation always wins over one built from DisplayName.
            If retStr = "" Then
                retStr = CoreFunctions.GetAbbreviation(Me.DisplayName)
            End If
            Return retStr
        End Get

    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim retStr = GetDisplayName()

            Return retStr

        End Get
    End Property

    ''' <summary>
    ''' The proxy is asked for one item by ID. On failure the reply is converted and returned, and
    ''' the current model stays unchanged. On success the model is replaced and a new
    ''' ServerReplyContext is returned.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
        Dim AuditionGenreProxy As New AuditionGenreProxy
        Dim replyServerLKItem As ServerLKModelReplyContext(Of LKAuditionGenreModel) = Await AuditionGenreProxy.AuditionGenreLookupItemAsync(ID, False)

        If Not replyServerLKItem.Success Then
            Return replyServerLKItem.ToServerReplyContext
        End If

        Dim item As LKAuditionGenreModel = replyServerLKItem.Model
        Me.LKAuditionGenreModel = item
        Return New ServerReplyContext()
    End Function

End Class
