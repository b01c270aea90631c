' Reads every pending invoice line (status 'P') from the local SQLite database, joined to its
' invoice and the debtor's contact, and returns the rows as authorise-task models. The single
' async method builds the query, streams the reader, maps each row, and reports any failure
' through the reply's Success flag and error context instead of throwing.
Imports Microsoft.Data.Sqlite
Imports System.Runtime.CompilerServices

Imports System.Threading.Tasks
Imports Tortenix.Models
Imports Tortenix.Core
Partial Public Class DLInvoiceLineProxy
    Inherits TortenixBaseProxy

    <DebuggerStepThrough>
    Public Async Function SelectAuthoriseTaskAsync() As Task(Of Xperios.Core.ServerModelListReplyContext(Of Models.DLAdjustment_AuthoriseTaskModel))

        Dim mRes As New Xperios.Core.ServerModelListReplyContext(Of Models.DLAdjustment_AuthoriseTaskModel)

        ' TransValue is summed in SQL from goods and VAT, so a line of 100 goods and 20 VAT
        ' arrives as 120 before the mapping below negates it.
        Dim mSQL As String = "Select	tblDLInvoice.TransNo, " &
                             "		tblDLInvoiceLine.TransID, " &
                             "		tblDLInvoiceLine.TransLineID, " &
                             "		tblDLInvoiceLine.TransDate, " &
                             "		tblDLInvoiceLine.GoodsValue + tblDLInvoiceLine.VATValue as TransValue, " &
                             "		AdjReason, " &
                             "		Individual, " &
                             "		Title, " &
                             "		FirstName, " &
                             "		LastName, " &
                             "		ContactName " &
                             "	from tblDLInvoiceLine " &
                             "	inner join tblDLInvoice on tblDLInvoice.TransID = tblDLInvoiceLine.TransID " &
                             "	Inner join tblContact on tblDLInvoice.Debtor=tblContact.ContactID " &
                             "	where tblDLInvoiceLine.Status='P' "

        Using mCMD As New SqliteCommand(mSQL, LocalDatabase.LocalDatabaseConnection)
            Try

                mCMD.CommandType = Data.CommandType.Text
                Using mData = Await mCMD.ExecuteReaderAsync
                    Do While mData.Read
                        Dim mModel As New Models.DLAdjustment_AuthoriseTaskModel

                        mModel.TransNo = CType(mData("TransNo"), Integer)
                        ' The model's TransID takes the line's TransLineID, not the invoice
                        ' TransID, so each entry identifies one line; a value that is not a GUID
                        ' string makes Parse throw into the catch.
                        mModel.TransID = Guid.Parse(CType(mData("TransLineID"), String))
                        mModel.TransDate = CType(mData("TransDate"), Date)
                        ' Negated on read, so the 120 above is stored as -120.
                        mModel.TransValue = CType(-mData("TransValue"), Decimal)
                        mModel.AdjReason = CType(mData("AdjReason"), String)
                        mModel.Individual = CType(mData("Individual"), Boolean)
                        mModel.Title = CType(mData("Title"), String)
                        mModel.FirstName = CType(mData("FirstName"), String)
                        mModel.LastName = CType(mData("LastName"), String)
                        mModel.ContactName = CType(mData("ContactName"), String)

                        mRes.ModelList.Add(mModel)
                    Loop
                End Using

            Catch ex As Exception
                ' Rows mapped before the exception stay in ModelList, so a failed reply can carry
                ' a partial list.
                mRes.Success = False
                mRes.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                ' Attaches the command's text to the error for diagnosis.
                mRes.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(mCMD)
                Return mRes
            End Try
        End Using

        Return mRes

    End Function

End Class
