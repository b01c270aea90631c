' Pupil records are requested from a remote service: each function formats its arguments into a
' query string and passes it, with a route, to an inherited helper that returns a reply context
' holding one PupilModel or a list. No state is kept between calls, so they may be called in any
' order.
Imports System.Guid
Imports Newtonsoft.Json
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.Contexts
Imports Tortenix.Xperios.Core.Enumerations
Imports Tortenix.Xperios.Models

Partial Public Class PupilProxy
  Inherits TortenixBaseProxy

#Region " Get Data "

  Async Function GetPupilModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of PupilModel))
    ' With the defaults the string is "IncludeArchive=False&Offset=0&Take=10000", since Booleans
    ' interpolate as True or False.
    Dim ParameterString As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
    ' ConfigureAwait(False) lets the rest of the call continue without returning to the caller's
    ' synchronization context.
    Return Await GetModelListAsync(Of PupilModel)("Pupil/GetPupilModelList", ParameterString).ConfigureAwait(False)
  End Function

  ''' <summary>
  ''' Returns a single model rather than a list, and sends the request to the bare "Pupil" route.
  ''' </summary>
  Async Function GetPupilModelAsync(PupilID As Guid, IncludeContact As Boolean) As Task(Of ServerModelReplyContext(Of PupilModel))
    ' A Guid interpolates in its default hyphenated 36-character form.
    Dim ParameterString As String = $"PupilID={PupilID}&IncludeContact={IncludeContact}"
    Return Await GetModelAsync(Of PupilModel)("Pupil", ParameterString).ConfigureAwait(False)
  End Function

  Async Function GetPupilModelListByPupilIDAsync(PupilID As Guid) As Task(Of ServerModelListReplyContext(Of PupilModel))
    Dim ParameterString As String = $"PupilID={PupilID}"
    Return Await GetModelListAsync(Of PupilModel)("Pupil/GetPupilModelListByPupilID", ParameterString).ConfigureAwait(False)
  End Function

  ''' <summary>
  ''' The Contact1 and Contact2 lookups differ only in route and parameter name.
  ''' </summary>
  Async Function GetPupilModelListByContact1IDAsync(Contact1ID As Guid) As Task(Of ServerModelListReplyContext(Of PupilModel))
    Dim ParameterString As String = $"Contact1ID={Contact1ID}"
    Return Await GetModelListAsync(Of PupilModel)("Pupil/GetPupilModelListByContact1ID", ParameterString).ConfigureAwait(False)
  End Function

  Async Function GetPupilModelListByContact2IDAsync(Contact2ID As Guid) As Task(Of ServerModelListReplyContext(Of PupilModel))
    Dim ParameterString As String = $"Contact2ID={Contact2ID}"
    Return Await GetModelListAsync(Of PupilModel)("Pupil/GetPupilModelListByContact2ID", ParameterString).ConfigureAwait(False)
  End Function

  ''' <summary>
  ''' Disability filters also take a Guid, sent under the parameter name Disability1 or Disability2.
  ''' </summary>
  Async Function GetPupilModelListByDisability1Async(Disability1 As Guid) As Task(Of ServerModelListReplyContext(Of PupilModel))
    Dim ParameterString As String = $"Disability1={Disability1}"
    Return Await GetModelListAsync(Of PupilModel)("Pupil/GetPupilModelListByDisability1", ParameterString).ConfigureAwait(False)
  End Function

  Async Function GetPupilModelListByDisability2Async(Disability2 As Guid) As Task(Of ServerModelListReplyContext(Of PupilModel))
    Dim ParameterString As String = $"Disability2={Disability2}"
    Return Await GetModelListAsync(Of PupilModel)("Pupil/GetPupilModelListByDisability2", ParameterString).ConfigureAwait(False)
  End Function

#End Region

End Class
