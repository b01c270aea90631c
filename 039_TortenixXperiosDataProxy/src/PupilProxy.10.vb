' Each public method looks up pupils by one Guid-valued column, and the methods differ only in
' which column they test. Each picks the table name from UseMasterDatabase, builds a filter
' condition on that table's column, and awaits PupilLookupAsync with it, returning that reply
' unchanged. The flag is read on every call, so changing it between calls changes which table is
' queried.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class PupilProxy
    Inherits TortenixBaseProxy

    Public Async Function PupilLookupByDisability4Async(ByVal Disability4 As Guid) As Task(Of ServerLKModelListReplyContext(Of LKPupilModel))
        ' The column is qualified with the same table name the flag selects, so the condition
        ' matches the master or ordinary table being queried.
        Dim objTableName As String = If(Me.UseMasterDatabase, "tblPupilMaster", "tblPupil")
        ' The Guid is written in its default hyphenated form inside quotes; with UseMasterDatabase
        ' True this gives tblPupilMaster.Disability4 = 'xxxxxxxx-xxxx-xxxx-xxxx-xxxxxxxxxxxx'.
        Return Await Me.PupilLookupAsync(String.Format("{0}.Disability4 = '{1}'", objTableName, Disability4))
    End Function

    ''' <summary>
    ''' Same pattern as the Disability4 lookup; this one and the lookups below change only the
    ''' column tested.
    ''' </summary>
    Public Async Function PupilLookupByDisability5Async(ByVal Disability5 As Guid) As Task(Of ServerLKModelListReplyContext(Of LKPupilModel))
        Dim objTableName As String = If(Me.UseMasterDatabase, "tblPupilMaster", "tblPupil")
        Return Await Me.PupilLookupAsync(String.Format("{0}.Disability5 = '{1}'", objTableName, Disability5))
    End Function

    Public Async Function PupilLookupByDisability6Async(ByVal Disability6 As Guid) As Task(Of ServerLKModelListReplyContext(Of LKPupilModel))
        Dim objTableName As String = If(Me.UseMasterDatabase, "tblPupilMaster", "tblPupil")
        Return Await Me.PupilLookupAsync(String.Format("{0}.Disability6 = '{1}'", objTableName, Disability6))
    End Function

    Public Async Function PupilLookupByDisability7Async(ByVal Disability7 As Guid) As Task(Of ServerLKModelListReplyContext(Of LKPupilModel))
        Dim objTableName As String = If(Me.UseMasterDatabase, "tblPupilMaster", "tblPupil")
        Return Await Me.PupilLookupAsync(String.Format("{0}.Disability7 = '{1}'", objTableName, Disability7))
    End Function

    Public Async Function PupilLookupByDisability8Async(ByVal Disability8 As Guid) As Task(Of ServerLKModelListReplyContext(Of LKPupilModel))
        Dim objTableName As String = If(Me.UseMasterDatabase, "tblPupilMaster", "tblPupil")
        Return Await Me.PupilLookupAsync(String.Format("{0}.Disability8 = '{1}'", objTableName, Disability8))
    End Function

    Public Async Function PupilLookupByEthnicGroupAsync(ByVal EthnicGroup As Guid) As Task(Of ServerLKModelListReplyContext(Of LKPupilModel))
        Dim objTableName As String = If(Me.UseMasterDatabase, "tblPupilMaster", "tblPupil")
        Return Await Me.PupilLookupAsync(String.Format("{0}.EthnicGroup = '{1}'", objTableName, EthnicGroup))
    End Function

    Public Async Function PupilLookupByGenderAsync(ByVal Gender As Guid) As Task(Of ServerLKModelListReplyContext(Of LKPupilModel))
        Dim objTableName As String = If(Me.UseMasterDatabase, "tblPupilMaster", "tblPupil")
        ' With UseMasterDatabase False the condition reads tblPupil.Gender = '<guid>', comparing
        ' Gender with the one Guid given.
        Return Await Me.PupilLookupAsync(String.Format("{0}.Gender = '{1}'", objTableName, Gender))
    End Function

End Class
