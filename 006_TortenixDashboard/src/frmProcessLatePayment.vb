' Lets the user run late payment charges for a chosen process date, which defaults to today. The
' overrides supply the function key, a one-line summary of the chosen date, and the run step,
' which passes the date to the ledger and reports how many charges resulted.
Imports Tortenix.Models
Imports Tortenix.CoreV4

Public Class frmProcessLatePayment
    Inherits frmProcessBase


    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "ProcessLatePayment"
    End Sub

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        dtpProcessDate.Value = Now.Date
    End Sub

    Private Sub frmProgressGroupMembers_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitialiseFunction()
    End Sub

    Public Overrides Sub GetProcessOptions(ByRef Options As List(Of String))
        Options.Add(String.Format("Process date : {0}", Format(dtpProcessDate.Value, "dd-MMM-yyyy")))
    End Sub

    Public Overrides Function StartProcess() As Boolean
        'Execute Code
        Using objLedger As New Ledger(Common.ConnectionKey)


            ' The returned count picks the message, and zero gets its own wording.
            Dim intResult As Integer = objLedger.ProcessLatePayment(CDate(dtpProcessDate.Value))

            'Handle Result
            If intResult = 0 Then
                CoreFunctions.ShowMessage("There are no late payment charges to process", "Process Late Payments")
            Else
                CoreFunctions.ShowMessage(String.Format("{0} late payment charges processed", intResult), "Process Late Payments")
            End If

        End Using

        ' Returns True whichever message was shown.
        Return True
    End Function

End Class
