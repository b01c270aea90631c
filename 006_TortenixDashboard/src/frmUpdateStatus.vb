' Shows a table of downloads, one row per assembly with its version, chunk size, length, a
' progress bar and a status. Display rebuilds the shared DownloadList from a request list.
' updateProgress and updateStatus later change an entry found by assembly name and redraw its row.
' Row n of the table shows list entry n, with the header at row 0. Until the form is first
' activated these methods only change the list, and that first activation draws the whole table
' from it. Screen work goes through Invoke, and UI errors are swallowed.
Imports Tortenix.DataObject.TortenixDataObjects
Imports Tortenix.CoreV4
Imports Tortenix.Manager.DataObject

Public Class frmUpdateStatus

  ''' <summary>
  ''' Chunk holds the last reported chunk size, Progress the bytes read so far, and Length the total
  ''' size, which becomes the progress bar maximum.
  ''' </summary>
  Protected Friend Class DownloadItem
    Protected Friend AssemblyName As String
    Protected Friend AssemblyVersion As String
    Protected Friend Chunk As Long
    Protected Friend Length As Integer
    Protected Friend Progress As Integer
    Protected Friend DownloadStatus As String

    Protected Friend Sub New(AssemblyName As String, AssemblyVersion As String, Chunk As Long, Length As Integer, Progress As Integer, DownloadStatus As String)
      Me.AssemblyName = AssemblyName
      Me.AssemblyVersion = AssemblyVersion
      Me.Chunk = Chunk
      Me.Length = Length
      Me.Progress = Progress
      Me.DownloadStatus = DownloadStatus
    End Sub
  End Class

#Region "Properties"
  ''' <summary>
  ''' Its order fixes the table rows: the entry at index i is drawn in row i + 1.
  ''' </summary>
  Private DownloadList As New List(Of DownloadItem)
#End Region

#Region "Public Methods"
  Private Delegate Sub dDisplay()
  Public Sub Display(reqUpdateList As List(Of dtoTortenixUpdateItem))
    ' Replaces the list rather than merging into it, so every item restarts at chunk 0, progress 0
    ' and status Queued.
    DownloadList.Clear()

    For Each updateItem In reqUpdateList
      Dim newItem As New DownloadItem(updateItem.AssemblyName, updateItem.AssemblyVersion, 0, updateItem.Length, 0, "Queued")
      DownloadList.Add(newItem)
    Next

    ' Before the first activation only the list is filled; the Activated handler draws it later.
    If FormActive Then
      Try
        Me.Invoke(New dDisplay(AddressOf DisplayForm))
      Catch ex As Exception
        'Ignore the invoke.
      End Try

    End If
  End Sub

#End Region

#Region "Overrides"
  Protected Overrides Sub SetFunctionKey()
    ' Supplies the form's key through the field inherited from the base form.
    m_FunctionKey = "UpdateStatus"
  End Sub

#End Region

#Region "Private Methods"

  ''' <summary>
  ''' Stays False until the first Activated event and decides whether the update methods touch the
  ''' screen.
  ''' </summary>
  Private FormActive As Boolean = False
  Private Sub DisplayForm()
    ' Disposing a child removes it from Controls, so index 0 always holds the next remaining
    ' control and the loop ends when none are left.
    While TableLayoutPanel.Controls.Count > 0
      TableLayoutPanel.Controls(0).Dispose()
    End While
    TableLayoutPanel.Controls.Clear()
    TableLayoutPanel.SuspendLayout()
    TableLayoutPanel.AutoSize = True
    TableLayoutPanel.RowCount = DownloadList.Count
    Dim f As Integer = 0

    TableLayoutPanel.RowStyles.Add(New RowStyle(SizeType.Absolute, 20))
    Dim AssemblyName As New Label With {.AutoSize = True, .Anchor = AnchorStyles.None, .Text = "Assembly Name"}
    TableLayoutPanel.Controls.Add(AssemblyName, 0, 0)
    Dim AssemblyVersion As New Label With {.AutoSize = True, .Anchor = AnchorStyles.None, .Text = "Version"}
    TableLayoutPanel.Controls.Add(AssemblyVersion, 1, 0)

    Dim ChunkSize As New Label With {.AutoSize = True, .Anchor = AnchorStyles.None, .Text = "Chunk Size"}
    TableLayoutPanel.Controls.Add(ChunkSize, 2, 0)

    Dim ByteLength As New Label With {.AutoSize = True, .Anchor = AnchorStyles.None, .Text = "Length"}
    TableLayoutPanel.Controls.Add(ByteLength, 3, 0)

    Dim Progress As New Label With {.AutoSize = True, .Anchor = AnchorStyles.None, .Text = "Progress"}
    TableLayoutPanel.Controls.Add(Progress, 4, 0)

    Dim Status As New Label With {.AutoSize = True, .Anchor = AnchorStyles.None, .Text = "Status"}
    TableLayoutPanel.Controls.Add(Status, 5, 0)

    ' f counts from 1, so the first item lands in row 1 below the header and the third item in row
    ' 3.
    For Each DownloadItem In DownloadList
      TableLayoutPanel.RowStyles.Add(New RowStyle(SizeType.Absolute, 20))
      f += 1

      AssemblyName = New Label With {.AutoSize = True, .Anchor = AnchorStyles.None, .Text = DownloadItem.AssemblyName}
      TableLayoutPanel.Controls.Add(AssemblyName, 0, f)
      AssemblyVersion = New Label With {.AutoSize = True, .Anchor = AnchorStyles.None, .Text = DownloadItem.AssemblyVersion}
      TableLayoutPanel.Controls.Add(AssemblyVersion, 1, f)
      ChunkSize = New Label With {.AutoSize = True, .Anchor = AnchorStyles.None, .Text = CStr(DownloadItem.Chunk)}
      TableLayoutPanel.Controls.Add(ChunkSize, 2, f)
      ByteLength = New Label With {.AutoSize = True, .Anchor = AnchorStyles.None, .Text = CStr(DownloadItem.Length)}
      TableLayoutPanel.Controls.Add(ByteLength, 3, f)
      ' The maximum is the item's length, so Progress must stay between 0 and Length, or setting
      ' Value later throws and UpdateProgressOnForm drops that update.
      Dim pBar As New ProgressBar With {.AutoSize = True, .Anchor = AnchorStyles.None}
      pBar.Maximum = DownloadItem.Length

      TableLayoutPanel.Controls.Add(pBar, 4, f)
      Status = New Label With {.AutoSize = True, .Anchor = AnchorStyles.None}
      TableLayoutPanel.Controls.Add(Status, 5, f)
    Next

    ' On the first activation FormActive is still False here, so these calls only rewrite the list;
    ' each row is then drawn directly, so its cells are filled at once.
    Dim rowNo As Integer = 0
    ' With duplicate assembly names, the update methods find only the first match, so an active
    ' form repaints that first row; the direct call uses rowNo and reaches every row.
    For Each downloadItem In DownloadList
      updateProgress(downloadItem.AssemblyName, downloadItem.Progress, downloadItem.Chunk)
      updateStatus(downloadItem.AssemblyName, downloadItem.DownloadStatus)
      rowNo += 1
      If Not FormActive Then UpdateProgressOnForm(rowNo, downloadItem)
    Next
    TableLayoutPanel.ResumeLayout()

    Application.DoEvents()
  End Sub

  Private Delegate Sub dUpdateProgressOnForm(RowNo As Integer, DownloadItem As DownloadItem)
  ''' <summary>
  ''' Finds the first entry with a matching AssemblyName, counting rows from 1. For the list A, B, C
  ''' and the name B, it stores the values in B and redraws row 2. With no match, the last entry
  ''' stays selected, so the last row is redrawn unchanged. Only an empty list skips the redraw.
  ''' Invoke runs the redraw on the UI thread and waits for it.
  ''' </summary>
  Public Sub updateProgress(assemblyName As String, ByteRead As Long, ChunkSize As Integer)
    Dim rowCounter As Integer
    Dim DownloadItem As DownloadItem = Nothing
    For Each item In DownloadList
      DownloadItem = item
      rowCounter += 1
      If item.AssemblyName = assemblyName Then
        item.Chunk = ChunkSize
        item.Progress = ByteRead
        Exit For
      End If
    Next
    If FormActive Then
      If DownloadItem IsNot Nothing Then
        Me.Invoke(New dUpdateProgressOnForm(AddressOf UpdateProgressOnForm), rowCounter, DownloadItem)
      End If
    End If

  End Sub

  ''' <summary>
  ''' Same lookup and fallback as updateProgress, but only the status text changes.
  ''' </summary>
  Public Sub updateStatus(ByVal assemblyName As String, Status As String)
    Dim rowCounter As Integer
    Dim DownloadItem As DownloadItem = Nothing
    For Each item In DownloadList
      DownloadItem = item
      rowCounter += 1
      If item.AssemblyName = assemblyName Then
        item.DownloadStatus = Status
        Exit For
      End If
    Next
    If FormActive Then
      If DownloadItem IsNot Nothing Then
        Me.Invoke(New dUpdateProgressOnForm(AddressOf UpdateProgressOnForm), rowCounter, DownloadItem)
      End If
    End If

  End Sub

  Private RefreshRequired As Boolean
  ''' <summary>
  ''' Writes the chunk, progress and status cells of row RowNo. A missing cell or an out-of-range
  ''' progress value raises an exception that ends the update silently.
  ''' </summary>
  Private Sub UpdateProgressOnForm(RowNo As Integer, DownloadItem As DownloadItem)
    Try
      CType(TableLayoutPanel.GetControlFromPosition(2, RowNo), Label).Text = CStr(DownloadItem.Chunk)
      CType(TableLayoutPanel.GetControlFromPosition(4, RowNo), ProgressBar).Value = DownloadItem.Progress
      CType(TableLayoutPanel.GetControlFromPosition(5, RowNo), Label).Text = DownloadItem.DownloadStatus
      ' Rows above RowNo are rewritten from the list.
      If RefreshRequired Then
        ' RefreshRequired is set on first activation and never cleared, so from then on each call
        ' also redraws every earlier row: for RowNo 3, rows 1 and 2.
        Dim rowCounter As Integer
        For Each DownloadItem In DownloadList
          rowCounter += 1
          If rowCounter = RowNo Then Exit For
          CType(TableLayoutPanel.GetControlFromPosition(2, rowCounter), Label).Text = CStr(DownloadItem.Chunk)
          CType(TableLayoutPanel.GetControlFromPosition(4, rowCounter), ProgressBar).Value = DownloadItem.Progress
          CType(TableLayoutPanel.GetControlFromPosition(5, rowCounter), Label).Text = DownloadItem.DownloadStatus

        Next
      End If

      ' Lets pending paint messages run, so the changed cells show while downloads continue.
      Application.DoEvents()
    Catch ex As Exception
      'Ignore this problem.
    End Try
  End Sub

  Private Sub frmUpdateStatus_Activated(sender As Object, e As EventArgs) Handles Me.Activated
    ' Runs only once, and RefreshRequired is raised before the table is built.
    If FormActive = False Then
      Try
        RefreshRequired = True
        Me.Invoke(New dDisplay(AddressOf DisplayForm))
      Catch ex As Exception
        'Ignore the invoke.
      End Try
      ' Set only after DisplayForm returns, so that first build writes each row directly rather
      ' than through Invoke.
      FormActive = True
    End If

  End Sub

  Private Sub frmUpdateStatus_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
    Try
      ' Cancels closes other than application exit, shutdown or task manager and hides the form
      ' instead, so the instance and its list survive for later Display calls.
      If e.CloseReason <> CloseReason.ApplicationExitCall AndAlso e.CloseReason <> CloseReason.WindowsShutDown AndAlso e.CloseReason <> CloseReason.TaskManagerClosing Then
        e.Cancel = True
        Me.Visible = False
      End If
    Catch ex As Exception
      'Ignore close issue.
    End Try
  End Sub

#End Region

End Class
