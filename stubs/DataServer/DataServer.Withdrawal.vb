' Part of the data server stand-in (DataServer.vb), which stands in for the program's REST data
' server: a contact's withdrawal from an activity ("Contact/WithdrawContactFromActivity?Model=",
' 039 WebControllerProxy.PostAsync, from 013 PupilActivityViewModelCollection's withdrawal). The
' activity the posted record names (Model: its kind, as "TuitionApplicant"; the record's key) is
' stored withdrawn as the program shows a withdrawn pupil: active ("A", a withdrawal request's "R"
' no longer) with a finish date, the date its request asked to leave on, else today. The posting
' sent with it is the program's own save (PostTransactionViewModel.SaveItemAsync). The reply is the
' activity as stored.
Imports Microsoft.Data.Sqlite
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports Tortenix.Xperios.Models

Partial Public Class DataServer

    Private Function WithdrawContactFromActivity(Db As SqliteConnection, Query As Specialized.NameValueCollection, Body As String) As ServerReplyContext
        Dim Table = GetModelTable(Query("Model"))
        If Table Is Nothing OrElse Not GetType(PupilActivityModel).IsAssignableFrom(Table.ModelType) Then
            Dim Refused As New ServerReplyContext
            Refused.SetError("Withdraw Contact From Activity", $"{Query("Model")} is no pupil activity", "")
            Return Refused
        End If
        EnsureTable(Db, Table)
        Dim Posted = JObject.Parse(Body)("Model").ToObject(Table.ModelType, JsonSerializer.Create(Wire))
        Dim ByKey As New Specialized.NameValueCollection From {{Table.Keys(0), Table.Properties(Table.Keys(0)).GetValue(Posted).ToString()}}
        Dim Activity = CType(ReadModels(Db, Table, ByKey, "").Single(), PupilActivityModel)
        Activity.Status = "A"
        Activity.FinishDate = If(Activity.LeaveRequestDate, Date.Today)
        Activity.MarkAsModified()
        UpdateModels(Db, Table, {Activity})
        Return New ServerObjectReplyContext(Of IBaseModel) With {.ReplyObject = ReadModels(Db, Table, ByKey, "").Single()}
    End Function

End Class
