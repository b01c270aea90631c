' Supplies default cross-references for an imported record and no-op defaults for its later steps.
' CrossRefAsync fills in a VAT code, ledger code and academic year on the shared
' DataImportViewModel, reporting any failure through ErrorAction and returning False. The
' remaining methods report success without doing any work, and each can be overridden.
Imports Tortenix.Xperios.Core

Public Class ImportModelBase
    Implements IImportModel

    <Import(InternalColumn:=True)>
    Public Property RowNo As String Implements IImportModel.RowNo

    <Import(InternalColumn:=True)>
    Public Property Validated As Boolean Implements IImportModel.Validated

    ''' <summary>
    ''' The sheet that read this record (set by ImportSpreadsheetAsync).
    ''' </summary>
    <Import(InternalColumn:=True)>
    Public Property ParentViewModel As ISpreadsheetImportViewModel

    ''' <summary>
    ''' Each lookup runs only while its value on Parent is still unset, so the first record to
    ''' succeed populates Parent and later records reuse those values. The method stops at the first
    ''' failed step.
    ''' </summary>
    Public Overridable Async Function CrossRefAsync(Parent As DataImportViewModel, ErrorAction As Action(Of String)) As Task(Of Boolean) Implements IImportModel.CrossRefAsync

        'The following code should be modified for each dependency
        If Parent.VatCode = Nothing Then
            ' The lookup is called with an empty filter, and the first model returned becomes the
            ' default. An empty list counts as a failure.
            Dim Reply = Await New DataProxy.VATCodeProxy().VATCodeLookupAsync("")
            If Not Reply.Success Then
                ErrorAction($"Cross Ref failed {Reply.ErrorContext.Message}")
                Return False
            End If
            If Reply.ModelList.Count > 0 Then
                Parent.VatCode = Reply.ModelList(0).VATCode
            Else
                ErrorAction($"Cross Ref failed - You must first define a VAT Code before importing Activities")
                Return False
            End If
        End If

        If Parent.LedgerCode = Nothing Then
            Dim Reply = Await New DataProxy.LedgerCodeProxy().LedgerCodeLookupAsync("")
            If Not Reply.Success Then
                ErrorAction($"Cross Ref failed {Reply.ErrorContext.Message}")
                Return False
            End If
            If Reply.ModelList.Count > 0 Then
                Parent.LedgerCode = Reply.ModelList(0).LedgerCode
            Else
                ErrorAction($"Cross Ref failed - You must first define a Ledger Code before importing Activities")
                Return False
            End If
        End If

        If Parent.AcademicYearViewModel Is Nothing Then
            Dim Year = DateTime.Now.Year
            ' The year is taken to start in August: a run in March of year N looks up N-1, while a
            ' run in September looks up N.
            If DateTime.Now.Month < 8 Then Year = DateTime.Now.Year - 1
            Dim vm As New AcademicYearViewModel
            Dim Reply = Await vm.GetLookupByAcademicYearNoAsync(Year)
            If Not Reply.Success Then
                ErrorAction($"Cross Ref failed {Reply.ErrorContext.Message}")
                Return False
            End If
            ' A successful reply is not enough on its own; the view model must also have loaded
            ' LKViewModel, or the year is treated as undefined.
            If Not vm.LKViewModel Is Nothing Then
                Parent.AcademicYearViewModel = vm
            Else
                ErrorAction($"Cross Ref failed - You must first define an Academic Year for {Year} before importing Activities")
                Return False
            End If
        End If

        Return Await Task.FromResult(True)

    End Function

    ''' <summary>
    ''' These default implementations return True at once, so a subclass only needs to override the
    ''' steps it actually uses.
    ''' </summary>
    Public Overridable Async Function CommitDependencyRecordsAsync(Parent As DataImportViewModel, ProgressAction As Action(Of Integer, Integer, String), ErrorAction As Action(Of String)) As Task(Of Boolean) Implements IImportModel.CommitDependencyRecordsAsync
        Return Await Task.FromResult(True)
    End Function

    Public Overridable Async Function CommitAsync(Parent As DataImportViewModel, ErrorAction As Action(Of String)) As Task(Of Boolean) Implements IImportModel.CommitAsync
        Return Await Task.FromResult(True)
    End Function


    Public Overridable Async Function ValidateAsync(ErrorAction As Action(Of Integer, String)) As Task(Of Boolean) Implements IImportModel.ValidateAsync

        Return Await Task.FromResult(True)
    End Function

End Class
