''' <summary>
''' Processes the prepared teacher pay claims up to a date. Claims are checked first; any issue
''' is listed and nothing is processed.
''' </summary>
Public Class frmProcessPayClaims

    Protected Overrides Sub SetFunctionKey()
        Me.m_FunctionKey = "ProcessPayClaims"
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        dtpPayClaimDate.Value = Now.Date
    End Sub

    Private Sub frmProcessPayClaims_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitialiseFunction()
    End Sub

    Public Overrides Sub GetProcessOptions(ByRef Options As List(Of String))
        With Options
            .Add(String.Format("Process claims until {0}", Format(dtpPayClaimDate.Value, "dd-MMM-yyyy")))
            .Add(String.Format("Prelist? {0}", "N"))
        End With
    End Sub

    Public Overrides Function StartProcess() As Boolean

        dgIssues.DataSource = Nothing
        dgIssues.Visible = False

        Dim PayClaimDate As Date = CDate(dtpPayClaimDate.Value).Date

        Dim Issues As List(Of DataObject.dtoTeacherPayClaimIssues)
        Using tTeacher As New Teacher(CoreV4.Common.ConnectionKey)
            Issues = tTeacher.ProcessPayClaimsCheck(PayClaimDate)
        End Using

        If Issues.Count <> 0 Then
            dgIssues.DataSource = Issues
            dgIssues.Visible = True
            Return False
        End If

        Try
            Using tTeacher As New Teacher(CoreV4.Common.ConnectionKey)
                Me.setStatusText("Processing Claims.")
                ' PreList False marks the claims as processed, where the pre-list only reports
                ' them.
                tTeacher.UpdateTeacherPayClaims(PayClaimDate, False)
                Me.setStatusText("Process Complete.")
            End Using

            Tortenix.CoreV4.CoreFunctions.ShowMessage("Process Complete", "Process Pay Claims")

        Catch ex As Exception

            Tortenix.CoreV4.CoreFunctions.ShowMessage("Process Failed - " & ex.Message, "Process Pay Claims")
            Return False

        End Try

        Return True

    End Function

End Class
