' These members fetch pupil-related data in two ways. Some forward a request to a server endpoint
' through the inherited GetObjectAsync or GetModelListAsync helpers, with arguments as a query
' string. Others run a SQL command against a local SQLite database through DatabaseConnection and
' map each row to a ContactModel. The local methods share one pattern: start with an empty list,
' bind GUIDs as text, read rows, and on an exception inside the Try set Success to False and
' attach an error context instead of throwing.
Imports Azure
Imports Microsoft.Data.Sqlite
Imports Newtonsoft.Json
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.Text.Json

Partial Public Class PupilProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Wraps a call to the server to update a pupils debtor
    ''' </summary>
    Public Async Function Pupil_ChangeDebtorAsync(ByVal PupilID As Guid, ByVal NewDebtor As Guid) As Task(Of ServerObjectReplyContext(Of Boolean))
        ' Guid.ToString yields only hex digits and hyphens, so the interpolated values are placed
        ' into the query string without encoding.
        Dim parameters As String = $"PupilID={PupilID}&NewDebtor={NewDebtor}"
        ' ConfigureAwait(False) lets the continuation resume on any thread instead of the caller's
        ' captured context.
        Return Await GetObjectAsync(Of Boolean)("Pupil/Pupil_ChangeDebtor", parameters).ConfigureAwait(False)
    End Function

#Region "Local"

    ''' <summary>
    ''' Runs sql_SelectPotentialPayers for the given contact and returns one ContactModel per row,
    ''' including Email. Because ModelList is created up front, callers get an empty list rather
    ''' than Nothing when no rows match or an error occurs.
    ''' </summary>
    Public Async Function LoadPotentialPayersLocalAsync(ByVal ContactID As Guid) As Task(Of ServerModelListReplyContext(Of ContactModel))
        Dim returnValue As New ServerModelListReplyContext(Of ContactModel) With {.ModelList = New List(Of ContactModel)}
        Using db As New DatabaseConnection
            Using cmd As New SqliteCommand(sql_SelectPotentialPayers, db.Connection)
                Try
                    cmd.CommandType = CommandType.Text
                    ' The ContactID argument is bound to the @PupilID parameter as text in the
                    ' form Guid.ToString produces.
                    cmd.Parameters.AddWithValue("@PupilID", ContactID.ToString)

                    Dim reader = Await cmd.ExecuteReaderAsync()
                    Using reader
                        While reader.Read
                            ' Columns are assigned straight from the reader with no DBNull check.
                            ' A value that cannot be converted, or a ContactID that Guid.Parse
                            ' rejects, raises an exception that ends the loop in the Catch, and
                            ' any rows already added stay in ModelList.
                            Dim model As New ContactModel With {
                                .ContactID = Guid.Parse(reader("ContactID")),
                                .Individual = reader("Individual"),
                                .ContactName = reader("ContactName"),
                                .FirstName = reader("FirstName"),
                                .LastName = reader("LastName"),
                                .Email = reader("Email"),
                                .ContactCategory = reader("ContactCategory")
                                }
                            returnValue.ModelList.Add(model)
                        End While
                    End Using

                Catch ex As Exception
                    returnValue.Success = False
                    returnValue.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ' The command is still in scope here because the Catch lies inside its Using
                    ' block, so its text and parameters can be recorded for diagnosis.
                    returnValue.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                End Try
            End Using
        End Using
        Return returnValue
    End Function

    Public Async Function LoadPotentialPupilsLocalAsync(ByVal ContactID As Guid) As Task(Of ServerModelListReplyContext(Of ContactModel))
        Dim returnValue As New ServerModelListReplyContext(Of ContactModel) With {.ModelList = New List(Of ContactModel)}
        Using db As New DatabaseConnection
            Using cmd As New SqliteCommand(sql_SelectPotentialPupils, db.Connection)
                Try
                    cmd.CommandType = CommandType.Text
                    cmd.Parameters.AddWithValue("@Debtor", ContactID.ToString)

                    Dim reader = Await cmd.ExecuteReaderAsync()
                    Using reader
                        While reader.Read
                            Dim model As New ContactModel With {
                                .ContactID = Guid.Parse(reader("ContactID")),
                                .Individual = reader("Individual"),
                                .ContactName = reader("ContactName"),
                                .FirstName = reader("FirstName"),
                                .LastName = reader("LastName"),
                                .ContactCategory = reader("ContactCategory")
                                }
                            returnValue.ModelList.Add(model)
                        End While
                    End Using

                Catch ex As Exception
                    returnValue.Success = False
                    returnValue.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    returnValue.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                End Try
            End Using
        End Using
        Return returnValue
    End Function

    ''' <summary>
    ''' Finds siblings for the sibling-discount search, using the query chosen by the search option.
    ''' Only ContactID and the two name columns are read from each row.
    ''' </summary>
    Public Async Function LoadSiblingsLocalAsync(ByVal Debtor As Guid, ByVal PupilID As Guid, ByVal StartDate As DateTime, ByVal SiblingDiscountSearchOption As PupilModel.SiblingDiscountSearchOptionEnum) As Task(Of ServerModelListReplyContext(Of ContactModel))
        Dim returnValue As New ServerModelListReplyContext(Of ContactModel) With {.ModelList = New List(Of ContactModel)}
        Dim SQL As String = ""
        ' Each of the five search options maps to its own query text, while the same three
        ' parameters are bound for all of them.
        Select Case SiblingDiscountSearchOption
            Case PupilModel.SiblingDiscountSearchOptionEnum.FindSiblingsAcrossAll
                SQL = sql_FindSiblingsAcrossAll
            Case PupilModel.SiblingDiscountSearchOptionEnum.FindSiblingsAcrossGroupsAndTuition
                SQL = sql_FindSiblingsAcrossGroupsAndTuition
            Case PupilModel.SiblingDiscountSearchOptionEnum.FindSiblingsAcrossGroups
                SQL = sql_FindSiblingsAcrossGroups
            Case PupilModel.SiblingDiscountSearchOptionEnum.FindSiblingsAcrossTuition
                SQL = sql_FindSiblingsAcrossTuition
            Case PupilModel.SiblingDiscountSearchOptionEnum.FindSiblingsAcrossResources
                SQL = sql_FindSiblingsAcrossResources
        End Select

        Using db As New DatabaseConnection
            Using cmd As New SqliteCommand(SQL, db.Connection)
                Try
                    cmd.CommandType = CommandType.Text
                    cmd.Parameters.AddWithValue("@Debtor", Debtor.ToString)
                    cmd.Parameters.AddWithValue("@PupilID", PupilID.ToString)
                    ' StartDate goes through CoreFunctions.SetSQLiteNullable with the "DateTime"
                    ' hint before binding, rather than being passed as a raw DateTime.
                    cmd.Parameters.AddWithValue("@StartDate", CoreFunctions.SetSQLiteNullable(StartDate, "DateTime"))

                    Dim reader = Await cmd.ExecuteReaderAsync()
                    Using reader
                        While reader.Read
                            Dim model As New ContactModel With {
                                .ContactID = Guid.Parse(reader("ContactID")),
                                .FirstName = reader("FirstName"),
                                .LastName = reader("LastName")
                                }
                            ' Rows are appended in the order the reader returns them, so the list
                            ' order follows whatever ordering the selected query applies.
                            returnValue.ModelList.Add(model)
                        End While
                    End Using

                Catch ex As Exception
                    returnValue.Success = False
                    returnValue.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    returnValue.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                End Try
            End Using
        End Using
        Return returnValue
    End Function


    ''' <summary>
    ''' Although it sits in the Local region, this makes no database call and forwards the pupil ID
    ''' to the Pupil/SplitIntoDebtor server endpoint, returning its model list.
    ''' </summary>
    Public Async Function SplitIntoDebtorAsync(ByVal PupilID As Guid) As Task(Of ServerModelListReplyContext(Of Pupil_SplitIntoDebtorModel))
        Dim parameters As String = $"PupilID={PupilID}"
        Return Await GetModelListAsync(Of Pupil_SplitIntoDebtorModel)("Pupil/SplitIntoDebtor", parameters).ConfigureAwait(False)
    End Function


#End Region

End Class
