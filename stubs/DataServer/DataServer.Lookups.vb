' Part of the data server stand-in (DataServer.vb), which stands in for the program's REST data
' server: the lookup routes that 039's proxies post to "{Model}/LookupList" (039 BaseProxy's
' GetLookupListAsync), with their filter as named SQL parameters (014 SQLParamModel).
Imports System.Text
Imports System.Text.RegularExpressions
Imports Microsoft.Data.Sqlite
Imports Newtonsoft.Json

Partial Public Class DataServer

    ' One term of a proxy's predicate: [Column] = 'text' or [Column] like 'text', joined by "and".
    Private Shared ReadOnly PredicateTerm As New Regex("\G\s*(?:and\s+)?\[?(?<c>\w+)\]?\s*(?<op>=|like)\s*'(?<v>(?:[^']|'')*)'\s*", RegexOptions.IgnoreCase)

    ''' <summary>
    ''' The rows of Name's table that are not deleted, as its lookup model (LK{Name}Model, filled
    ''' by column name), ordered by OrderColumn. The "Predicate" parameter holds the proxy's
    ''' filter; each of its columns must stand in the table, and each value goes as a parameter.
    ''' </summary>
    Private Function LookupList(Db As SqliteConnection, Name As String, OrderColumn As String, Body As String) As ServerModelListReplyContext(Of IBaseModel)
        Dim Table = GetModelTable(Name)
        EnsureTable(Db, Table)
        Dim LKType = ModelAssembly.GetType("Tortenix.Xperios.Models.LK" & Name & "Model", True)
        Dim Params = If(JsonConvert.DeserializeObject(Of Dictionary(Of String, SQLParamModel))(Body), New Dictionary(Of String, SQLParamModel))
        Dim Predicate As SQLParamModel = Nothing
        Dim Sql As New StringBuilder($"Select * from [{Table.TableName}] where RecordDeleted = 0")
        Using Cmd As New SqliteCommand("", Db)
            If Params.TryGetValue("Predicate", Predicate) AndAlso Not String.IsNullOrWhiteSpace(Predicate.StringValue) Then
                Dim Position = 0
                For Each Term As Match In PredicateTerm.Matches(Predicate.StringValue)
                    If Term.Index <> Position Then Exit For
                    Position = Term.Index + Term.Length
                    If Not Table.Columns.ContainsKey(Term.Groups("c").Value) Then Throw New ArgumentException($"{Table.TableName} has no column {Term.Groups("c").Value}")
                    Dim ParamName = "@p" & Cmd.Parameters.Count
                    Sql.Append($" and [{Table.Columns(Term.Groups("c").Value)}] {Term.Groups("op").Value} {ParamName}")
                    Cmd.Parameters.AddWithValue(ParamName, Term.Groups("v").Value.Replace("''", "'"))
                Next
                If Position <> Predicate.StringValue.Length Then Throw New ArgumentException("Lookup predicate not understood: " & Predicate.StringValue)
            End If
            Cmd.CommandText = Sql.Append($" order by [{OrderColumn}]").ToString()
            Dim Reply As New ServerModelListReplyContext(Of IBaseModel)
            Using Reader = Cmd.ExecuteReader()
                While Reader.Read()
                    Dim Model = CType(Activator.CreateInstance(LKType), IBaseModel)
                    For i = 0 To Reader.FieldCount - 1
                        Dim Prop = LKType.GetProperties().FirstOrDefault(Function(x) x.CanWrite AndAlso String.Equals(x.Name, Reader.GetName(i), StringComparison.OrdinalIgnoreCase))
                        If Prop IsNot Nothing Then Prop.SetValue(Model, FromDb(Reader.GetValue(i), Prop.PropertyType))
                    Next
                    Reply.ModelList.Add(Model)
                End While
            End Using
            Return Reply
        End Using
    End Function

End Class
