' Holds one user row of a BI query result, adding first name, last name and email to
' BIQueryBaseModel.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core


Public Class BIQuery_PrintUsersModel
    Inherits Xperios.Core.BIQueryBaseModel

    <DataMember()>
    Public Property FirstName As String = ""

    <DataMember()>
    Public Property LastName As String = ""

    <DataMember()>
    Public Property Email As String = ""


End Class
