Imports Tortenix.CoreV4
Imports Tortenix.DataObject
''' <summary>
''' Reads a batch of tuition applicants from a comma separated file whose header line names the
''' fields (FirstName, LastName, DOB, SchoolYear, Venue, ActivityPlan ...), and finds each pupil in
''' the database, importing those not found when asked.
''' </summary>
Public Class frmTuitionBatch

    Private m_TuitionBatchList As New List(Of dtoTuitionBatch)

    Private Delegate Sub dTuitionBatchUpdated(ByVal Item As dtoTuitionBatch)

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "EnterTuitionBatch"
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
    End Sub

    Private Sub frmTuitionBatch_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitialiseFunction()
    End Sub

    Private Sub btnOpenFile_Click(sender As Object, e As EventArgs) Handles btnOpenFile.Click
        Using dlg As New OpenFileDialog
            dlg.Filter = "CSV files (*.csv)|*.csv|All files (*.*)|*.*"
            If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            lblFileName.Text = dlg.FileName
            LoadFile(dlg.FileName)
        End Using
    End Sub

    ''' <summary>
    ''' Each header names a field of dtoTuitionBatch; columns with other names are ignored, and a
    ''' value that does not convert to its field's type is left at the default.
    ''' </summary>
    Public Sub LoadFile(FileName As String)
        m_TuitionBatchList = New List(Of dtoTuitionBatch)
        Using Parser As New Microsoft.VisualBasic.FileIO.TextFieldParser(FileName)
            Parser.TextFieldType = FileIO.FieldType.Delimited
            Parser.SetDelimiters(",")
            If Parser.EndOfData Then Exit Sub
            Dim Headers() As String = Parser.ReadFields()
            Dim Props(Headers.Length - 1) As Reflection.PropertyInfo
            For i As Integer = 0 To Headers.Length - 1
                Props(i) = GetType(dtoTuitionBatch).GetProperty(Headers(i).Trim, Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.IgnoreCase)
            Next
            While Not Parser.EndOfData
                Dim Fields() As String = Parser.ReadFields()
                If Fields Is Nothing Then Continue While
                Dim Item As New dtoTuitionBatch
                For i As Integer = 0 To Math.Min(Fields.Length, Props.Length) - 1
                    If Props(i) Is Nothing OrElse Fields(i).Trim = "" Then Continue For
                    Try
                        Props(i).SetValue(Item, Convert.ChangeType(Fields(i).Trim, Props(i).PropertyType))
                    Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is InvalidCastException
                    End Try
                Next
                m_TuitionBatchList.Add(Item)
            End While
        End Using
        RefreshGrid()
    End Sub

    Private Sub RefreshGrid()
        dgTuitionBatch.DataSource = Nothing
        dgTuitionBatch.DataSource = m_TuitionBatchList
    End Sub

    Private Sub TuitionBatchUpdated(ByVal Item As dtoTuitionBatch)
        If Me.InvokeRequired Then
            Me.Invoke(New dTuitionBatchUpdated(AddressOf TuitionBatchUpdated), Item)
        Else
            dgTuitionBatch.Refresh()
        End If
    End Sub

    Public Overrides Sub GetProcessOptions(ByRef Options As List(Of String))
        Options.Add(String.Format("File : {0}", lblFileName.Text))
        Options.Add(String.Format("Import pupils not found? {0}", IIf(chkInsertWhereNotFound.Checked, "Y", "N")))
    End Sub

    Public Overrides Function StartProcess() As Boolean
        If m_TuitionBatchList.Count = 0 Then
            CoreFunctions.ShowErrorMessage("Please open a tuition batch file", "Tuition Batch")
            Return False
        End If

        Tuition.FindTuitionBatchPupils(UpdateContext, Common.ConnectionKey, chkInsertWhereNotFound.Checked, m_TuitionBatchList,
                                       New dsetProgressMaximum(AddressOf setProgressMaximum),
                                       New dsetProgressValue(AddressOf setProgressValue),
                                       New dSetStatusText(AddressOf setStatusText),
                                       New dTuitionBatchUpdated(AddressOf TuitionBatchUpdated))
        RefreshGrid()
        Return True
    End Function

End Class
