Imports System.ComponentModel.DataAnnotations
Imports Zendevio.ViewModels
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.DataProxy
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ExtensionMethods

''' <summary>
''' This is the base class for an import spreadsheet line model
''' </summary>
Public Class ImportModelBase
    Implements IImportModel

    ''' <summary>
    ''' A track of what line no the data came from
    ''' </summary>
    <Import(InternalColumn:=True)>
    Public Property RowNo As String Implements IImportModel.RowNo
    ''' <summary>
    ''' Data has passed basic validation, it matches a contact and member etc
    ''' </summary>
    <Import(InternalColumn:=True)>
    Public Property Validated As Boolean Implements IImportModel.Validated

    ''' <summary>
    ''' Perform Validation 
    ''' Validate the contents of a spreadsheet row
    ''' </summary>
    ''' <returns>Errors noted via ErrorAction, and true/false return value</returns>
    Public Overridable Async Function Validate(ErrorAction As Action(Of Integer, String)) As Task(Of Boolean) Implements IImportModel.Validate
        ' The base accepts every row and reports no errors.
        Return Await Task.FromResult(True)
    End Function
    ''' <summary>
    ''' Resolving Cross Reference
    ''' For example, User steers Import to insert Member Type VALUE, But we insert the
    ''' CrossRef ID reference number into the table.
    ''' </summary>
    ''' <param name="Parent">The Import ViewModel that contains us</param>
    ''' <param name="ErrorAction">__Accumulator_ Used to add to error results, use with addrange</param>
    ''' <returns>Errors noted via ErrorAction, and true/false return value</returns>
    Public Overridable Async Function CrossRef(Parent As DataImportViewModel, ErrorAction As Action(Of String)) As Task(Of Boolean) Implements IImportModel.CrossRef

        ' Defaults are only looked up while unset on Parent, so the first row to reach here fills
        ' them in and later rows reuse them without another database call.
        If Parent.VatCode = Guid.Empty Then
            With New VATCodeProxy()
                With Await .VATCodeLookupAsync("", False)
                    ' A failed lookup returns False at once, so the ledger code and academic year
                    ' checks that follow are not attempted for this row.
                    If Not .Success Then ErrorAction($"Cross Ref failed {.ErrorContext.Message}") : Return False
                    ' The first entry of the returned list becomes the default. An empty list is a
                    ' hard failure, because activities cannot be imported without a VAT code.
                    If .ModelList.Count > 0 Then Parent.VatCode = .ModelList(0).VATCode _
                        Else ErrorAction($"Cross Ref failed - You must first define a VAT Code before importing Activities") : Return False
                End With
            End With
        End If

        If Parent.LedgerCode = Guid.Empty Then
            With New LedgerCodeProxy()
                With Await .LedgerCodeLookupAsync("", False)
                    If Not .Success Then ErrorAction($"Cross Ref failed {.ErrorContext.Message}") : Return False
                    ' The same rule as the VAT code applies: the first entry is used, and an empty
                    ' list stops the row.
                    If .ModelList.Count > 0 Then Parent.LedgerCode = .ModelList(0).LedgerCode _
                        Else ErrorAction($"Cross Ref failed - You must first define a Ledger Code before importing Activities") : Return False
                End With
            End With
        End If

        If Parent.AcademicYearViewModel Is Nothing Then
            Dim AcademicYearNo As Integer = DateTime.Now.Year
            ' The academic year is taken to start in September, so January to August belong to the
            ' year begun the previous calendar year. For example, a run in March of year N looks
            ' up N-1, and one in October looks up N.
            If DateTime.Now.Month < 9 Then AcademicYearNo = AcademicYearNo - 1
            Dim AcademicYearViewModel As New AcademicYearViewModel
            With AcademicYearViewModel
                ' This gets academic year, if its not already cached at the client, gets it from the DB
                With Await .GetLookupByAcademicYearNo(AcademicYearNo)
                    If Not .Success Then ErrorAction($"Cross Ref failed {.ErrorContext.Message}") : Return False
                    ' Parent is only assigned when the lookup filled LKViewModel, so an unset year
                    ' stays Nothing and is retried on the next row.
                    If Not AcademicYearViewModel.LKViewModel Is Nothing Then Parent.AcademicYearViewModel = AcademicYearViewModel _
                Else ErrorAction($"Cross Ref failed - You must first define an Academic Year for {AcademicYearNo} before importing Activities") : Return False
                End With
            End With
        End If

        Return Await Task.FromResult(True)
    End Function
    ''' <summary>
    ''' The Import Engine will already have committed changes to data in its Import Proxy - think subscription or other if used. Ignore.
    ''' We need to commit record relationships - think join tables and linked tables. Do not dig into the CrossRef lookup values, that happens already, here we are writing links between our recent import data.
    ''' For example, Squad Activity To Squad Level Join Table
    ''' </summary>
    ''' <param name="Parent">Import ViewModel - contains data and references to other DataProxy</param>
    ''' <param name="ProgressAction">Bindable Callback for Progress tracking</param>
    ''' <param name="ErrorAction">Accumulator - text -based error comments. Push/AddRange to report non-terminal errors back to user</param>
    ''' <returns>Bindable Abort Routine sent back to the ImportEngine. True prevents abort, False aborts.</returns>
    Public Overridable Async Function CommitDependencyRecords(Parent As DataImportViewModel, ProgressAction As Action(Of Integer, Integer, String), ErrorAction As Action(Of String)) As Task(Of Boolean) Implements IImportModel.CommitDependencyRecords
        ' Nothing to do, return True so the import is not aborted
        Return Await Task.FromResult(True)
    End Function
    ''' <summary>
    ''' The RowIterator call us for every line of data it reads
    ''' Commit at the end of the reader, but not necessarily every time (so you can batch the updates if you like and improve performance)
    ''' </summary>
    Public Overridable Async Function Commit(Parent As DataImportViewModel, ErrorAction As Action(Of String)) As Task(Of Boolean) Implements IImportModel.Commit

        ' The base writes nothing. Returning True keeps the import running.
        Return Await Task.FromResult(True)
    End Function

    ''' <summary>
    ''' Numbers the invoice lines an import writes. Rows of one pupil can share an invoice, so the
    ''' lines are counted per invoice (in Parent.LinkModels, which lives as long as the import):
    ''' each call counts one more line for InvoiceTransID and returns 1, 2, 3 ... in row order.
    ''' </summary>
    Protected Shared Function NextInvoiceLineNo(Parent As DataImportViewModel, InvoiceTransID As Guid) As Integer
        If Not Parent.LinkModels.ContainsKey("InvoiceLine") Then Parent.LinkModels.Add("InvoiceLine", New List(Of IImportLinkedList))
        Parent.LinkModels("InvoiceLine").Add(New ImportInvoice With {.TransID = InvoiceTransID})
        Return Parent.LinkModels("InvoiceLine").Where(Function(x) CType(x, ImportInvoice).TransID = InvoiceTransID).Count
    End Function


End Class
