Imports Tortenix.CoreV4
Imports Tortenix.Core

Partial Public Class Pupil

    ''' <summary>
    ''' What CheckPupilSchool reports about a pupil's school on a date.
    ''' </summary>
    Public Enum PupilSchoolCheck
        NotAtAnySchool = 0
        AtThisSchool = 1
        NotAtThisSchool = 2
    End Enum

    ''' <summary>
    ''' Looks the pupil up in the external pupil database. The rows found are merged into ds (a
    ''' service call can't fill the caller's own instance) and ds is returned.
    ''' </summary>
    Public Function DoExternalPupilLookup(DomainLoginID As String, FirstName As String, LastName As String, DOB As Date, UPID As String, Gender As String, Postcode As String, ds As DataSet) As DataSet
        Dim result As DataSet = Client.DoExternalPupilLookup(ConnectionKey, DomainLoginID, FirstName, LastName, DOB, UPID, Gender, Postcode, ds)
        If result IsNot Nothing AndAlso result IsNot ds Then ds.Merge(result)
        Return ds
    End Function

End Class
