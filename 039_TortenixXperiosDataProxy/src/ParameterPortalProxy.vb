' Reads and saves the "ParameterPortal" model through the inherited GetModelAsync and
' UpdateModelAsync calls, after the constructors set the base proxy's database, service and API
' key settings. A save marks the passed model's changes as accepted only when the server reports
' success.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class ParameterPortalProxy
    Inherits TortenixBaseProxy

    Public Sub New()
    End Sub

    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)

        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey

    End Sub

    ''' <summary>
    ''' Leaves APIKey unset and defaults UseUnauthorisedAPIService to False, whereas the key-taking
    ''' overload defaults it to True.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)

        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster

    End Sub

    Public Async Function GetParameterPortalModelAsync() As Task(Of ServerModelReplyContext(Of ParameterPortalModel))

        Return Await GetModelAsync(Of ParameterPortalModel)("ParameterPortal", "").ConfigureAwait(False)

    End function

    Public Async Function UpdateParameterPortalModelAsync(ParameterPortalModel As ParameterPortalModel) As Task(Of ServerReplyContext)

        Dim RepCon As ServerReplyContext = Await UpdateModelAsync(Of ParameterPortalModel)("ParameterPortal", ParameterPortalModel).ConfigureAwait(False)

        ' On failure the model is left untouched, and the reply is returned in both cases.
        If RepCon.Success Then
            ParameterPortalModel.AcceptAllChanges()
        End If
        Return RepCon

    End function

End Class
