' Holds the state of one spreadsheet for the UI: the file name, the loaded workbook and the
' ucExcel control that displays it. The Workbook and ucExcel setters each push the workbook into
' the control. Whichever of them is assigned second, the control ends up showing the current
' workbook. Open loads the file from disk only when no workbook is present yet, and it reports
' failures through a ServerReplyContext instead of throwing. Create replaces the workbook with a
' new one that has a single named worksheet.
Imports Tortenix.Xperios.ViewModels

Public Class SpreadsheetViewModel
    Inherits BaseViewModel
    Implements Tortenix.Core.ViewModels.ISpreadsheetViewModel


    Private m_FileName As String
    Public Property SpreadsheetFileName As String Implements ISpreadsheetViewModel.SpreadsheetFileName
        Get
            Return m_FileName
        End Get
        Set(value As String)
            If Me.ChangePropertyValue(Of String)(m_FileName, value) Then Me.RaisePropertyChanged("SpreadsheetFileName")
        End Set
    End Property


    Private m_SpreadsheetName As String
    Public Property SpreadsheetName As String Implements ISpreadsheetViewModel.SpreadsheetName
        Get
            Return m_SpreadsheetName
        End Get
        Set(value As String)
            If Me.ChangePropertyValue(Of String)(m_SpreadsheetName, value) Then Me.RaisePropertyChanged("SpreadsheetName")
        End Set
    End Property

    Private m_Workbook As Infragistics.Documents.Excel.Workbook
    Public Property Workbook As Infragistics.Documents.Excel.Workbook
        Get
            Return m_Workbook
        End Get
        Set(value As Infragistics.Documents.Excel.Workbook)
            If Me.ChangePropertyValue(Of Infragistics.Documents.Excel.Workbook)(m_Workbook, value) Then
                Me.RaisePropertyChanged("Workbook")
                ' Covers the case where the control already exists when the workbook arrives. The
                ' ucExcel setter handles the opposite order.
                If Me.ucExcel IsNot Nothing Then
                    Me.ucExcel.ExcelWorkbook = value
                End If
            End If
        End Set
    End Property

    Private _isOpen As Boolean
    Public Property IsOpen As Boolean Implements ISpreadsheetViewModel.IsOpen
        Get
            Return _isOpen
        End Get
        Set(value As Boolean)
            ' Unlike the other properties, IsOpen stores its value without raising a change
            ' notification.
            _isOpen = value
        End Set
    End Property

    Public Property SpreadsheetDataType As Type Implements ISpreadsheetViewModel.SpreadsheetDataType

    Private m_ucExcel As ucExcel
    ''' <summary>
    ''' Spreadsheet user control
    ''' </summary>
    Public Property ucExcel As ucExcel
        Get
            Return m_ucExcel
        End Get
        Set(value As ucExcel)
            If Me.ChangePropertyValue(Of ucExcel)(m_ucExcel, value) Then
                Me.RaisePropertyChanged("ucExcel")
                ' A newly attached control is handed the current workbook, which is Nothing if
                ' neither Open nor Create has run yet.
                If value IsNot Nothing Then
                    Me.ucExcel.ExcelWorkbook = Workbook
                End If
            End If
        End Set
    End Property

    Private m_ActiveCell As Infragistics.Controls.Grids.SpreadsheetCell
    Public Property ActiveCell As Infragistics.Controls.Grids.SpreadsheetCell
        Get
            Return m_ActiveCell
        End Get
        Set(value As Infragistics.Controls.Grids.SpreadsheetCell)
            If Me.ChangePropertyValue(Of Infragistics.Controls.Grids.SpreadsheetCell)(m_ActiveCell, value) Then
                Me.RaisePropertyChanged("ActiveCell")
            End If
        End Set
    End Property

    Public ReadOnly Property XamSpreadsheet As Infragistics.Controls.Grids.XamSpreadsheet
        Get
            ' Returns Nothing while no ucExcel control is attached.
            Return Me.ucExcel?.IGSpreadsheet
        End Get
    End Property

    Private m_ShowMenu As Boolean
    Public Property ShowMenu As Boolean
        Get
            Return m_ShowMenu
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(Of Boolean)(m_ShowMenu, value) Then
                Me.RaisePropertyChanged("ShowMenu")
            End If
        End Set
    End Property

    Private m_Heading As String

    Public Property Heading As String Implements ISpreadsheetViewModel.Heading
        Get
            Return m_Heading
        End Get
        Set(value As String)
            If Me.ChangePropertyValue(Of String)(m_Heading, value) Then
                Me.RaisePropertyChanged("Heading")
                ' Keeps the control's own heading in step with this view model's heading.
                If Me.ucExcel IsNot Nothing Then
                    Me.ucExcel.Heading = value
                End If
            End If
        End Set
    End Property

#Region "Methods"
    Public Function Open(CreateUISpreadsheet As Boolean) As Core.ServerReplyContext Implements ISpreadsheetViewModel.Open
        Dim objServerReplyContext As Core.ServerReplyContext = New Core.ServerReplyContext
        Try
            ' The file is loaded only once; a workbook already in memory is kept and the file is
            ' not read again. The control is created before loading so that the Workbook setter
            ' can pass the loaded workbook straight to it.
            If Workbook Is Nothing Then
                If CreateUISpreadsheet Then ucExcel = New ucExcel() With {.FileName = SpreadsheetFileName}
                ' Opens the file read-only, and Using closes the stream as soon as Load returns.
                Using xlStream As IO.FileStream = New IO.FileStream(SpreadsheetFileName, IO.FileMode.Open, IO.FileAccess.Read)
                    Workbook = Infragistics.Documents.Excel.Workbook.Load(xlStream)
                End Using
            End If
        Catch ex As Exception
            ' Any failure, such as a missing file, is recorded in the reply instead of
            ' propagating, so callers must check the reply. A control created just before the
            ' failure stays attached.
            objServerReplyContext.SetError("Open Spreadsheet", ex)
        End Try
        Return objServerReplyContext
    End Function

    Public Function Create(Of T)(WorksheetName As String, DataSet As List(Of T)) As Core.ServerReplyContext Implements ISpreadsheetViewModel.Create
        ' Always replaces any existing workbook, including one loaded by Open. The assignment also
        ' forwards the new workbook to an attached control.
        Workbook = New Infragistics.Documents.Excel.Workbook
        If Me.ucExcel Is Nothing Then Me.ucExcel = New ucExcel
        Workbook.Worksheets.Add(WorksheetName)

        ' Takes the runtime type of the first item, so DataSet must contain at least one element
        ' or this line throws.
        Dim p() As Reflection.PropertyInfo = DataSet(0).GetType.GetProperties
        ' The loop only writes each property name to the console. No cells are filled from
        ' DataSet.
        For index = 0 To p.Length - 1
            Console.WriteLine(p(index).Name)

        Next


        ' A new reply is returned whatever happened above. Unlike Open, exceptions in this method
        ' are not caught.
        Return New Core.ServerReplyContext()
    End Function


#End Region

End Class
