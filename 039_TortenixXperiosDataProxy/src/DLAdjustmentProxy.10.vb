' Adds DLAdjustment data access to the partial proxy class. One method reads pending, non-deleted
' adjustments directly from a SQLite database joined to their debtor contact, builds authorisation
' task rows and reports failures inside the reply context instead of throwing. The other methods
' pass an inherited GetModelAsync or GetModelListAsync helper a route plus a "Name=value"
' parameter string built from their argument.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Newtonsoft.Json
Imports Microsoft.Data.Sqlite
Imports System.Net.Http
Imports System.Text.Json
Imports System.Reflection
Imports Azure.Storage
Imports System.Security.Cryptography
Imports System.IO.Compression
Imports Microsoft.VisualBasic.CompilerServices

Partial Public Class DLAdjustmentProxy
    Inherits TortenixBaseProxy


    Public Async Function SelectAuthoriseTaskAsync() As Task(Of ServerModelListReplyContext(Of DLAdjustment_AuthoriseTaskModel))

        Dim rpyContext As ServerModelListReplyContext(Of DLAdjustment_AuthoriseTaskModel) = New ServerModelListReplyContext(Of DLAdjustment_AuthoriseTaskModel)

        ' Only adjustments with Status 'P' and RecordDeleted = 0 are returned, and TransValue is
        ' summed in SQL from GoodsValue and VATValue; the query takes no parameters.
        Dim sql As String = "Select	tblDLAdjustment.TransNo, 		tblDLAdjustment.TransID, 		tblDLAdjustment.TransDate, 	    tblDLAdjustment.GoodsValue+tblDLAdjustment.VATValue TransValue, 		Individual, 		Title, 		FirstName, 		LastName, 		ContactName 	from tblDLAdjustment 	Inner join tblContact on tblDLAdjustment.Debtor=tblContact.ContactID 	where tblDLAdjustment.Status='P' and tblDLAdjustment.RecordDeleted = 0"


        'Open the connection
        Dim conn As DatabaseConnection = New DatabaseConnection
        ' The nested Using blocks dispose the reader, then the command, then the connection, so
        ' the connection stays open while rows are read.
        Using (conn)

            Dim cmd As SqliteCommand = New SqliteCommand(sql, conn.Connection)
            Using (cmd)

                Try


                    cmd.CommandType = CommandType.Text

                    ' Only opening the reader is awaited; the While loop below reads each row
                    ' synchronously.
                    Dim reader As SqliteDataReader = Await cmd.ExecuteReaderAsync.ConfigureAwait(False)


                    Using (reader)


                        While (reader.Read)

                            Dim M As DLAdjustment_AuthoriseTaskModel = New DLAdjustment_AuthoriseTaskModel

                            M.TransNo = reader("TransNo")
                            ' TransID is read as text, so a malformed or null value makes
                            ' Guid.Parse throw and ends in the Catch block, leaving any rows
                            ' already added in ModelList.
                            M.TransID = Guid.Parse(reader("TransID"))
                            M.TransDate = reader("TransDate")
                            ' The stored total is negated, so GoodsValue -100 plus VATValue -20
                            ' gives a TransValue of 120; a DBNull total makes CDbl throw.
                            M.TransValue = -CDbl(reader("TransValue"))

                            ' These assignments rely on implicit conversion from Object, so a
                            ' DBNull in a column whose model property cannot take it throws into
                            ' the Catch block.
                            M.Individual = reader("Individual")
                            M.Title = reader("Title")
                            M.FirstName = reader("FirstName")
                            M.LastName = reader("LastName")
                            M.ContactName = reader("ContactName")

                            rpyContext.ModelList.Add(M)

                        End While


                    End Using


                Catch ex As Exception
                    rpyContext.Success = False
                    rpyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
                    ' The command is still in scope here because the Try sits inside its Using, so
                    ' its SQL can be attached to the error details.
                    rpyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try


            End Using

        End Using


        'All Done!
        Return rpyContext

    End Function


    'DLAdjustment_GenerateCreditsFromMissingLessons
    Public Async Function GenerateCreditsFromMissingLessonsAsync() As Task(Of ServerModelListReplyContext(Of DLAdjustment_GenerateCreditsFromMissingLessonsModel))
        ' This route takes no filter, so an empty parameter string is passed.
        Return Await GetModelListAsync(Of DLAdjustment_GenerateCreditsFromMissingLessonsModel)("DLAdjustment/GenerateCreditsFromMissingLessons", "").ConfigureAwait(False)
    End Function

    Public Async Function GetDLAdjustmentModelAsync(TransID As Guid) As Task(Of ServerModelReplyContext(Of DLAdjustmentModel))
        ' The Guid is interpolated in its default hyphenated form, giving for example "TransID="
        ' followed by 36 characters.
        Dim param As String = $"TransID={TransID}"
        Return Await Me.GetModelAsync(Of DLAdjustmentModel)("DLAdjustment", param).ConfigureAwait(False)
    End Function

    Public Async Function GetDLAdjustmentModelListByAcademicYearAsync(AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of DLAdjustmentModel))
        Dim param As String = $"AcademicYear={AcademicYear}"
        ' The route suffix names the filter, and the parameter key matches the argument name; the
        ' methods below follow the same pattern.
        Return Await Me.GetModelListAsync(Of DLAdjustmentModel)("DLAdjustment/GetDLAdjustmentModelListByAcademicYear", param).ConfigureAwait(False)
    End Function

    Public Async Function GetDLAdjustmentModelListByAcademicYearTermAsync(AcademicYearTerm As Guid) As Task(Of ServerModelListReplyContext(Of DLAdjustmentModel))
        Dim param As String = $"AcademicYearTerm={AcademicYearTerm}"
        Return Await Me.GetModelListAsync(Of DLAdjustmentModel)("DLAdjustment/GetDLAdjustmentModelListByAcademicYearTerm", param).ConfigureAwait(False)
    End Function

    Public Async Function GetDLAdjustmentModelListByActivityRateAsync(ActivityRate As Guid) As Task(Of ServerModelListReplyContext(Of DLAdjustmentModel))
        Dim param As String = $"ActivityRate={ActivityRate}"
        Return Await Me.GetModelListAsync(Of DLAdjustmentModel)("DLAdjustment/GetDLAdjustmentModelListByActivityRate", param).ConfigureAwait(False)
    End Function

    Public Async Function GetDLAdjustmentModelListByBursary1Async(Bursary1 As Guid) As Task(Of ServerModelListReplyContext(Of DLAdjustmentModel))
        Dim param As String = $"Bursary1={Bursary1}"
        Return Await Me.GetModelListAsync(Of DLAdjustmentModel)("DLAdjustment/GetDLAdjustmentModelListByBursary1", param).ConfigureAwait(False)
    End Function

End Class
