' Part of the data server stand-in (DataServer.vb), which stands in for the program's REST data
' server: the merge that a contact card asks for after its contact is saved
' ("Contact/MergeMatchingContacts?PrimaryContactID=", 039 ContactProxy.MergeMatchingContactsAsync).
' The other contacts that match the primary one by name (the same Individual, ContactName,
' FirstName and LastName) are merged into it: every row of this database that names a match is
' pointed at the primary contact, a row that would then stand twice under one key (the match's own
' contact row, its role rows) is deleted and logged for the caches, and the matches' IDs are the
' reply.
Imports Microsoft.Data.Sqlite

Partial Public Class DataServer

    Private Function MergeMatchingContacts(Db As SqliteConnection, PrimaryContactID As Guid) As ServerObjectListReplyContext(Of Guid)
        Dim Reply As New ServerObjectListReplyContext(Of Guid)
        Dim Contacts = GetModelTable("Contact")
        EnsureTable(Db, Contacts)
        Using Cmd As New SqliteCommand($"Select M.ContactID from [{Contacts.TableName}] M inner join [{Contacts.TableName}] P on P.ContactID = @Primary and P.RecordDeleted = 0 " &
                                       "where M.RecordDeleted = 0 and M.ContactID <> P.ContactID and M.Individual = P.Individual and trim(P.ContactName || P.LastName) <> '' " &
                                       "and M.ContactName = P.ContactName collate nocase and M.FirstName = P.FirstName collate nocase and M.LastName = P.LastName collate nocase", Db)
            Cmd.Parameters.AddWithValue("@Primary", ToDb(PrimaryContactID))
            Using Reader = Cmd.ExecuteReader()
                While Reader.Read()
                    Reply.ObjectList.Add(Guid.Parse(Reader.GetString(0)))
                End While
            End Using
        End Using
        If Reply.ObjectList.Count = 0 Then Return Reply

        Dim TableNames As New List(Of String)
        Using Cmd As New SqliteCommand("Select name from sqlite_master where type = 'table' and name not in ('tblSyncTables', 'tblDeleteLog')", Db), Reader = Cmd.ExecuteReader()
            While Reader.Read()
                TableNames.Add(Reader.GetString(0))
            End While
        End Using
        Dim Stamp = ToDb(Date.Now)
        Using Tx = Db.BeginTransaction()
            For Each TableName In TableNames
                Dim Columns As New List(Of String), Keys As New List(Of String)
                Using Cmd As New SqliteCommand($"PRAGMA table_info([{TableName}])", Db, Tx), Reader = Cmd.ExecuteReader()
                    While Reader.Read()
                        Columns.Add(Reader.GetString(1))
                        If Reader.GetInt64(5) > 0 Then Keys.Add(Reader.GetString(1))
                    End While
                End Using
                Dim Stamps = If(Columns.Contains("LastSyncDateTime"), ", ModifiedDateTime = @Stamp, LastSyncDateTime = @Stamp", "")
                For Each Match In Reply.ObjectList
                    For Each Column In Columns
                        For Each Statement In {$"Update or Ignore [{TableName}] set [{Column}] = @Primary{Stamps} where [{Column}] = @Match",
                                               $"Insert into tblDeleteLog (TableName, RecordID, DeletedDateTime) Select @Table, @Match, @Stamp where @Key and exists (Select 1 from [{TableName}] where [{Column}] = @Match)",
                                               $"Delete from [{TableName}] where [{Column}] = @Match"}
                            Using Cmd As New SqliteCommand(Statement, Db, Tx)
                                Cmd.Parameters.AddWithValue("@Primary", ToDb(PrimaryContactID))
                                Cmd.Parameters.AddWithValue("@Match", ToDb(Match))
                                Cmd.Parameters.AddWithValue("@Stamp", Stamp)
                                Cmd.Parameters.AddWithValue("@Table", TableName)
                                Cmd.Parameters.AddWithValue("@Key", If(Keys.Contains(Column), 1, 0))
                                Cmd.ExecuteNonQuery()
                            End Using
                        Next
                    Next
                Next
            Next
            Tx.Commit()
        End Using
        Return Reply
    End Function

End Class
