' Holds a spreadsheet's file name, its Infragistics workbook and an optional ucExcel control that
' displays it, raising change notifications for each value that changes. The Workbook and ucExcel
' setters keep the two in step: whichever is assigned second hands the current workbook to the
' control, so either can come first. Open loads from SpreadsheetFileName only when no workbook is
' held, and Create builds a new workbook with one named worksheet; both answer with a
' ServerReplyContext.
Imports Infragistics.Documents.Excel
Imports System.Linq.Expressions
Imports Tortenix.Core.ViewModels

Public Class SpreadsheetViewModel
    Inherits BaseViewModel
    Implements ISpreadsheetViewModel

    Dim m_FileName As String
    Dim m_SpreadsheetName As String
    Dim m_Workbook As Workbook

    Public Property SpreadsheetFileName As String Implements ISpreadsheetViewModel.SpreadsheetFileName
        Get
            Return m_FileName
        End Get
        Set(value As String)
            ' The notification is raised only when ChangePropertyValue returns True, so
            ' reassigning the current value stays silent.
            If ChangePropertyValue(m_FileName, value) Then
                RaisePropertyChanged("SpreadsheetFileName")
            End If
        End Set
    End Property

    Public Property SpreadsheetName As String Implements ISpreadsheetViewModel.SpreadsheetName
        Get
            Return m_SpreadsheetName
        End Get
        Set(value As String)
            If ChangePropertyValue(m_SpreadsheetName, value) Then
                RaisePropertyChanged("SpreadsheetName")
            End If
        End Set
    End Property

    Public Property Workbook As Workbook

        Get
            Return m_Workbook
        End Get
        Set(value As Workbook)
            If ChangePropertyValue(m_Workbook, value) Then
                RaisePropertyChanged("Workbook")

                ' A workbook set before any control exists is not lost, because the ucExcel setter
                ' passes it on later.
                If ucExcel IsNot Nothing Then
                    ucExcel.ExcelWorkbook = value

                End If

            End If
        End Set
    End Property

    Public Property IsOpen As Boolean Implements ISpreadsheetViewModel.IsOpen

    Public Property SpreadsheetDataType As Type Implements ISpreadsheetViewModel.SpreadsheetDataType

    Dim m_ucExcel As ucExcel
    Public Property ucExcel As ucExcel

        Get
            Return m_ucExcel
        End Get
        Set(value As ucExcel)
            If ChangePropertyValue(m_ucExcel, value) Then
                RaisePropertyChanged("ucExcel")
                If value IsNot Nothing Then
                    ucExcel.ExcelWorkbook = Workbook

                End If

            End If
        End Set
    End Property

    Dim m_ActiveCell As Infragistics.Controls.Grids.SpreadsheetCell
    Public Property ActiveCell As Infragistics.Controls.Grids.SpreadsheetCell

        Get
            Return m_ActiveCell
        End Get
        Set(value As Infragistics.Controls.Grids.SpreadsheetCell)
            If ChangePropertyValue(m_ActiveCell, value) Then
                RaisePropertyChanged("ActiveCell")

            End If
        End Set
    End Property

    Public ReadOnly Property XamSpreadsheet As Infragistics.Controls.Grids.XamSpreadsheet
        Get
            ' Yields Nothing when no ucExcel control has been assigned, through the
            ' null-conditional access.
            Return ucExcel?.IGSpreadsheet
        End Get
    End Property

    Dim m_ShowMenu As Boolean
    Public Property ShowMenu As Boolean
        Get
            Return m_ShowMenu
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_ShowMenu, value) Then
                RaisePropertyChanged("ShowMenu")

            End If
        End Set
    End Property

    Dim m_Heading As String
    Public Property Heading As String Implements ISpreadsheetViewModel.Heading

        Get
            Return m_Heading
        End Get
        Set(value As String)
            If ChangePropertyValue(m_Heading, value) Then
                RaisePropertyChanged("Heading")
                ' Goes only to a control already assigned; assigning ucExcel later passes the
                ' workbook but not the heading.
                If ucExcel IsNot Nothing Then
                    ucExcel.Heading = value
                End If

            End If
        End Set
    End Property

    Public Function Open(CreateUISpreadsheet As Boolean) As ServerReplyContext Implements ISpreadsheetViewModel.Open

        Dim Reply As New ServerReplyContext

        Try
            ' A workbook already held is kept: no control is created, the file is not reread, and
            ' no error is set.
            If Workbook Is Nothing Then
                If CreateUISpreadsheet Then
                    ' Creating the control before loading lets the Workbook assignment below pass
                    ' the loaded workbook straight into it.
                    ucExcel = New ucExcel With {
                    .FileName = SpreadsheetFileName
                    }

                End If

                ' FileMode.Open throws if the file is missing; Using closes the stream as soon as
                ' loading ends.
                Using Stream As New IO.FileStream(SpreadsheetFileName, IO.FileMode.Open, IO.FileAccess.Read)
                    Workbook = Workbook.Load(Stream)
                End Using

            End If
        Catch ex As Exception
            ' Any failure, such as a missing file or a failed load, is recorded on the reply
            ' instead of being thrown.
            Reply.SetError("Open Spreadsheet", ex, "Open")
        End Try

        Return Reply

    End Function

    Public Function Create(Of T)(WorksheetName As String, DataSet As List(Of T)) As ServerReplyContext Implements ISpreadsheetViewModel.Create

        ' Replaces any held workbook; an existing control receives it through the Workbook setter,
        ' otherwise the control created next receives it.
        Workbook = New Workbook

        If ucExcel Is Nothing Then
            ucExcel = New ucExcel
        End If

        Workbook.Worksheets.Add(WorksheetName)

        'Get properties for heading names
        Dim arrType As System.Reflection.PropertyInfo() = DataSet(0).[GetType]().GetProperties()
        ' Names come from the runtime type of DataSet(0), so DataSet needs at least one item; they
        ' are only written to the console.
        For Each pi As System.Reflection.PropertyInfo In arrType
            Console.WriteLine(pi.Name)
        Next

        Return New ServerReplyContext

    End Function

End Class
