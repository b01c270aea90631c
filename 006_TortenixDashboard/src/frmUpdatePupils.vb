Imports Tortenix.CoreV4
''' <summary>
''' Updates pupils' UPN, free school meals, SEN, looked-after and ethnicity details from a comma
''' separated file of PupilID, UPN, FSM, SEN, LAC, Ethnicity. A line whose first field is no pupil
''' ID (such as a header) is skipped; a line with only ID and UPN updates the UPN alone.
''' </summary>
Public Class frmUpdatePupils

    Private m_Lines As New DataTable

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "UpdatePupilUPNs"
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        For Each ColumnName In {"PupilID", "UPN", "FSM", "SEN", "LAC", "Ethnicity"}
            m_Lines.Columns.Add(ColumnName, GetType(String))
        Next
        dgPupils.DataSource = m_Lines
    End Sub

    Private Sub frmUpdatePupils_Load(sender As Object, e As EventArgs) Handles MyBase.Load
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

    Public Sub LoadFile(FileName As String)
        m_Lines.Rows.Clear()
        Using Parser As New Microsoft.VisualBasic.FileIO.TextFieldParser(FileName)
            Parser.TextFieldType = FileIO.FieldType.Delimited
            Parser.SetDelimiters(",")
            While Not Parser.EndOfData
                Dim Fields() As String = Parser.ReadFields()
                Dim PupilID As Guid
                If Fields Is Nothing OrElse Fields.Length < 2 OrElse Not Guid.TryParse(Fields(0).Trim, PupilID) Then Continue While
                Dim Row As DataRow = m_Lines.NewRow
                For i As Integer = 0 To Math.Min(Fields.Length, m_Lines.Columns.Count) - 1
                    Row(i) = Fields(i).Trim
                Next
                m_Lines.Rows.Add(Row)
            End While
        End Using
    End Sub

    Public Overrides Sub GetProcessOptions(ByRef Options As List(Of String))
        Options.Add(String.Format("File : {0}", lblFileName.Text))
        Options.Add(String.Format("Pupils : {0}", m_Lines.Rows.Count))
    End Sub

    Public Overrides Function StartProcess() As Boolean
        If m_Lines.Rows.Count = 0 Then
            CoreFunctions.ShowErrorMessage("Please open a file of pupils to update", "Update Pupils")
            Return False
        End If

        setProgressMaximum(m_Lines.Rows.Count)
        Dim ct As Integer = 0
        Using db As New Pupil(Common.ConnectionKey)
            For Each Row As DataRow In m_Lines.Rows
                ct += 1
                setStatusText(String.Format("Updating pupils {0}/{1}", ct, m_Lines.Rows.Count))
                setProgressValue(ct)
                Dim PupilID As Guid = Guid.Parse(CStr(Row("PupilID")))
                If Row.IsNull("FSM") AndAlso Row.IsNull("SEN") AndAlso Row.IsNull("LAC") AndAlso Row.IsNull("Ethnicity") Then
                    db.UpdatePupilUPN(PupilID, CStr(Row("UPN")))
                Else
                    db.UpdatePupilInfo(PupilID, CStr(Row("UPN")), If(Row.IsNull("FSM"), "", CStr(Row("FSM"))), If(Row.IsNull("SEN"), "", CStr(Row("SEN"))), If(Row.IsNull("LAC"), "", CStr(Row("LAC"))), If(Row.IsNull("Ethnicity"), "", CStr(Row("Ethnicity"))))
                End If
            Next
        End Using

        setStatusText("Process Complete")
        CoreFunctions.ShowMessage(String.Format("{0} pupils updated", ct), "Update Pupils")
        Return True
    End Function

End Class
