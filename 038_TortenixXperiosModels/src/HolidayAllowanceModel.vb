' Holds one allowance record, pairing a contact and a year with a number of days, and builds the
' SQLite statements that create its table. GetCreateSQLite is shared. It returns the CREATE TABLE
' statement, an index on ContactID and the two statements that register the table in
' tblSyncTables, and these must run in that order.
Imports System.Text

Public Class HolidayAllowanceModel
    Inherits Core.ListBaseModel

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Key of the record, filled with a new GUID when the object is built; it is the table's
    ''' primary key.
    ''' </summary>
    <Runtime.Serialization.DataMember()> Public Property HolidayAllowance As Guid = Guid.NewGuid
    <Runtime.Serialization.DataMember()> Public Property ContactID As Guid = Guid.Empty
    ''' <summary>
    ''' Both counts start at zero to satisfy their Not NULL int columns. Nothing here limits their
    ''' range or checks the year.
    ''' </summary>
    <Runtime.Serialization.DataMember()> Public Property AllowanceYear As Integer = 0
    <Runtime.Serialization.DataMember()> Public Property AllowanceDays As Integer = 0


    Public Shared Function GetCreateSQLite(UseMasterDatabase As Boolean) As List(Of String)

        Dim sTableName As String = "tblHolidayAllowance"
        ' True turns the name into tblHolidayAllowanceMaster, and the index name follows it.
        If UseMasterDatabase Then
            sTableName = sTableName & "Master"
        End If

        Dim lst As New List(Of String)

        Dim sqlCreate As New StringBuilder

        sqlCreate.AppendLine("CREATE TABLE " + sTableName + "(")
        sqlCreate.AppendLine("  [HolidayAllowance] [text]  Not NULL Primary Key, ") 'uniqueidentifier  Not NULL,
        sqlCreate.AppendLine("  [ContactID] [text]  Not NULL, ") 'uniqueidentifier  Not NULL,
        sqlCreate.AppendLine("  [AllowanceYear] [int]  Not NULL, ") 'int  Not NULL,
        sqlCreate.AppendLine("  [AllowanceDays] [int]  Not NULL, ") 'int  Not NULL,
        sqlCreate.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        sqlCreate.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sqlCreate.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        lst.Add(sqlCreate.ToString)

        sqlCreate = New StringBuilder

        ' Only ContactID is indexed, so lookups by contact can use the index but lookups by year
        ' cannot.
        sqlCreate.AppendLine("CREATE INDEX " + sTableName + "_ContactID On " + sTableName + " (ContactID)")
        lst.Add(sqlCreate.ToString)


        ' The delete clears any earlier registration, so one row per table name remains after the
        ' insert.
        lst.Add("delete from tblSyncTables where TableName='" + sTableName + "'")
        lst.Add("Insert into tblSyncTables values ('" + sTableName + "',1)")

        Return lst

    End Function

End Class
