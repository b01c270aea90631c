Imports System.Net.Http
Imports Newtonsoft.Json
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class PupilProxy
    Inherits TortenixBaseProxy

#Region "Client Methods"

    ''' <summary>
    ''' Finds all pupils with the given pupil ID
    ''' </summary>
    ''' <exception cref="Exception"></exception>
    Public Async Function PupilLookupByPupilIDAsync(ByVal PupilID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKPupilModel))

        ' UseMasterDatabase picks the table, and each filter is qualified with that same table
        ' name so it matches the table the lookup reads.
        Dim Table As String = If(UseMasterDatabase, "tblPupilMaster", "tblPupil")

        ' A Guid formats as hex digits and hyphens, so the value cannot end the quoted literal
        ' early.
        Return Await PupilLookupAsync($"{Table}.PupilID = '{PupilID}'")

    End Function

    ''' <summary>
    ''' Finds all pupils with the given first contact ID
    ''' </summary>
    ''' <exception cref="Exception"></exception>
    Public Async Function PupilLookupByContact1IDAsync(ByVal Contact1ID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKPupilModel))

        Dim Table As String = If(UseMasterDatabase, "tblPupilMaster", "tblPupil")

        Return Await PupilLookupAsync($"{Table}.Contact1ID = '{Contact1ID}'")

    End Function

    ''' <summary>
    ''' Finds all pupils with the given second contact ID
    ''' </summary>
    ''' <exception cref="Exception"></exception>
    Public Async Function PupilLookupByContact2IDAsync(ByVal Contact2ID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKPupilModel))

        Dim Table As String = If(UseMasterDatabase, "tblPupilMaster", "tblPupil")

        Return Await PupilLookupAsync($"{Table}.Contact2ID = '{Contact2ID}'")

    End Function

    ''' <summary>
    ''' Finds the siblings of a pupil across tuition for a given debtor.
    ''' </summary>
    ''' <exception cref="Exception"></exception>
    Public Async Function FindSiblingsAcrossTuitionAsync(ByVal PupilID As Guid, ByVal Debtor As Guid, ByVal StartDate As Date) As Task(Of ServerModelListReplyContext(Of Pupil_FindSiblingsAcrossTuitionModel))

        ' Guids fill {0} and {1} in the default hyphenated format, which needs no URL encoding.
        Dim inputString As String = "PupilID={0}&Debtor={1}&StartDate={2}"

        ' ToUniversalTime treats an Unspecified Kind as local time, so 10:00 local at UTC+1 is
        ' sent as 09:00:00.000Z. The quoted separators keep the output the same under any culture.
        Dim result As String = String.Format(inputString, PupilID, Debtor, StartDate.ToUniversalTime().ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'"))

        ' ConfigureAwait(False) means the rest of the call does not resume on the caller's
        ' context.
        Return Await Me.GetModelListAsync(Of Pupil_FindSiblingsAcrossTuitionModel)("Pupil/FindSiblingsAcrossTuition", result).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Finds all pupils with the given first disability
    ''' </summary>
    ''' <exception cref="Exception"></exception>
    Public Async Function PupilLookupByDisability1Async(ByVal Disability1 As Guid) As Task(Of ServerLKModelListReplyContext(Of LKPupilModel))

        Dim Table As String = If(UseMasterDatabase, "tblPupilMaster", "tblPupil")

        Return Await PupilLookupAsync($"{Table}.Disability1 = '{Disability1}'")

    End Function

    ''' <summary>
    ''' Finds all pupils with the given second disability
    ''' </summary>
    ''' <exception cref="Exception"></exception>
    Public Async Function PupilLookupByDisability2Async(ByVal Disability2 As Guid) As Task(Of ServerLKModelListReplyContext(Of LKPupilModel))

        Dim Table As String = If(UseMasterDatabase, "tblPupilMaster", "tblPupil")

        Return Await PupilLookupAsync($"{Table}.Disability2 = '{Disability2}'")

    End Function

    ''' <summary>
    ''' Finds all pupils with the given third disability
    ''' </summary>
    ''' <exception cref="Exception"></exception>
    Public Async Function PupilLookupByDisability3Async(ByVal Disability3 As Guid) As Task(Of ServerLKModelListReplyContext(Of LKPupilModel))

        Dim Table As String = If(UseMasterDatabase, "tblPupilMaster", "tblPupil")

        Return Await PupilLookupAsync($"{Table}.Disability3 = '{Disability3}'")

    End Function

#End Region

End Class
