''' <summary>
''' Holds one bank holiday as a serializable record keyed by its own Guid, and builds the SQLite
''' statements that create its table. GetCreateSQLite returns the CREATE TABLE statement first, then
''' a delete and an insert that register the table in tblSyncTables, so running them in list order
''' leaves one registration row.
''' </summary>
Public Class BankHolidayModel
    Inherits Xperios.Core.ListBaseModel

    <Runtime.Serialization.DataMember()>
    Public Property BankHoliday As Guid

    <Runtime.Serialization.DataMember()>
    Public Property HolidayDate As Date

    Public Sub New()
        Me.BankHoliday = Guid.NewGuid
        Me.HolidayDate = Date.Now
    End Sub

    Public Shared Function GetCreateSQLite(ByVal UseMasterDatabase As Boolean) As List(Of String)
        Dim sTable As String = "tblBankHoliday"
        If UseMasterDatabase Then
            ' With UseMasterDatabase True the name becomes tblBankHolidayMaster, and every
            ' statement below uses that name.
            sTable = sTable & "Master"
        End If

        Dim oList As New List(Of String)

        Dim oSql As New System.Text.StringBuilder
        oSql.AppendLine("CREATE TABLE " & sTable & "(")
        oSql.AppendLine("  [BankHoliday] [text]  Not NULL Primary Key, ")
        oSql.AppendLine("  [HolidayDate] [datetime]  Not NULL, ")
        oSql.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        oSql.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        oSql.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        oList.Add(oSql.ToString)

        ' Deleting before inserting stops tblSyncTables from gaining a duplicate row when the list
        ' is run again for the same table.
        oList.Add("delete from tblSyncTables where TableName='" & sTable & "'")
        oList.Add("Insert into tblSyncTables values ('" & sTable & "',1)")

        Return oList

    End Function

End Class
