Imports Tortenix.CoreV4

''' <summary>
''' First step of anonymising: selects the contacts with no activity since the cut off date, which
''' the Anonimise process then anonymises.
''' </summary>
Public Class frmAnonimiseCreate
    Inherits frmProcessBase

    Private m_CutOffDate As Date
    Private m_IgnoreDebtorBalances As Boolean

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "AnonyniseCreate"
    End Sub

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        dtpCutOffDate.Value = Now.Date.AddYears(-7)
    End Sub

    Private Sub frm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call InitialiseFunction()
    End Sub

    Public Overrides Sub GetProcessOptions(ByRef Options As List(Of String))
        Options.Add("Cut Off Date " & CDate(dtpCutOffDate.Value).ToShortDateString)
        If chkIgnoreDebtorBalances.Checked Then Options.Add("Ignore Debtor Balances")
    End Sub

    Public Overrides Function StartProcess() As Boolean
        Try
            If Not CoreFunctions.Question("Select the contacts to anonimise with no activity since " & CDate(dtpCutOffDate.Value).ToShortDateString & "?", "Select Contacts to Anonimise") Then Return False
            ' The worker reads the values kept here, not the controls.
            m_CutOffDate = CDate(dtpCutOffDate.Value).Date
            m_IgnoreDebtorBalances = chkIgnoreDebtorBalances.Checked
            StartCircle()
            bwProcess.RunWorkerAsync()
        Catch ex As Exception
            CoreFunctions.ShowErrorMessage(ex.Message, "Select Contacts to Anonimise")
        End Try
        Return True
    End Function

    Private Sub bwProcess_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwProcess.DoWork
        Try
            e.Result = DataProxyFunctions.AnonyniseDataCreate(Common.ConnectionKey, m_CutOffDate, m_IgnoreDebtorBalances)
        Catch ex As Exception
            e.Result = ex
        End Try
    End Sub

    Private Sub bwProcess_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwProcess.RunWorkerCompleted
        Call StopCircle()
        If TypeOf (e.Result) Is Exception Then
            CoreFunctions.ShowErrorMessage(CType(e.Result, Exception).Message, "Select Contacts to Anonimise")
        Else
            CoreFunctions.ShowMessage("Process Completed " & e.Result, "Select Contacts to Anonimise")
        End If
    End Sub

End Class
