' Builds SQL filter text for school lookups and passes it to SchoolLookupAsync, which returns a
' list reply of LKSchoolModel items. Each method picks tblSchoolMaster or tblSchool from
' UseMasterDatabase before building its condition.
Imports System.Data.Common

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class SchoolProxy
  Inherits TortenixBaseProxy

#Region "lookups"
  Public Async Function SchoolLookupBySchoolTypeAsync(SchoolType As Guid) As Task(Of ServerLKModelListReplyContext(Of LKSchoolModel))
    ' The Guid is written in its default text form inside quotes, giving for example
    ' tblSchool.SchoolType = '0f8fad5b-d9cb-469f-a165-70867728950e'.
    Dim Table As String = If(UseMasterDatabase, "tblSchoolMaster", "tblSchool")
    Return Await SchoolLookupAsync(String.Format("{0}.SchoolType = '{1}'", Table, SchoolType))
  End Function

  Public Async Function SchoolLookupByManagerAsync(Manager As Guid) As Task(Of ServerLKModelListReplyContext(Of LKSchoolModel))
    Dim Table As String = If(UseMasterDatabase, "tblSchoolMaster", "tblSchool")
    Return Await SchoolLookupAsync(String.Format("{0}.Manager = '{1}'", Table, Manager))
  End Function

  Public Async Function SchoolLookupByWardAsync(Ward As Guid) As Task(Of ServerLKModelListReplyContext(Of LKSchoolModel))
    Dim Table As String = If(UseMasterDatabase, "tblSchoolMaster", "tblSchool")
    Return Await SchoolLookupAsync(String.Format("{0}.Ward = '{1}'", Table, Ward))
  End Function


  Public Async Function SchoolLookupByDFENumberAsync(DFENumber As String) As Task(Of ServerLKModelListReplyContext(Of LKSchoolModel))
    Dim Table As String = If(UseMasterDatabase, "tblSchoolMaster", "tblSchool")
    ' The table name is joined into the format string itself, and single quotes are doubled so the
    ' value stays one literal, turning A'B into A''B.
    Return Await SchoolLookupAsync(String.Format(Table & ".DFENumber = '{0}'", Replace(DFENumber, "'", "''")))
  End Function

  Public Async Function SchoolLookupByContactNameContactIDAsync(ContactName As String, ContactID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKSchoolModel))
    Dim Table As String = If(UseMasterDatabase, "tblSchoolMaster", "tblSchool")
    ' These columns carry no table prefix, and both conditions must match. Only the name is
    ' quote-escaped, since a Guid's text form holds no quotes.
    Return Await SchoolLookupAsync(String.Format("ContactName = '{0}' And ContactID = '{1}'", Replace(ContactName, "'", "''"), ContactID))
  End Function

  Public Async Function SchoolLookupByLastNameContactIDAsync(LastName As String, ContactID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKSchoolModel))
    Dim Table As String = If(UseMasterDatabase, "tblSchoolMaster", "tblSchool")
    Return Await SchoolLookupAsync(String.Format("LastName = '{0}' And ContactID = '{1}'", Replace(LastName, "'", "''"), ContactID))
  End Function


  Public Async Function SchoolLookupByPostCodeAsync(PostCode As String) As Task(Of ServerLKModelListReplyContext(Of LKSchoolModel))
    Dim Table As String = If(UseMasterDatabase, "tblSchoolMaster", "tblSchool")
    ' The post code is matched exactly as passed, after quote doubling; nothing here trims or
    ' changes its case.
    Return Await SchoolLookupAsync(String.Format("PostCode = '{0}'", Replace(PostCode, "'", "''")))
  End Function

#End Region


End Class
