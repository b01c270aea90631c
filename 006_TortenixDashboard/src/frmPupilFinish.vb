''' <summary>
''' Asks for the date a pupil finishes a tuition (the end of its provision or a date given) and the
''' leave reason, and reports them through PupilFinishDateEntered.
''' </summary>
Public Class frmPupilFinish

    ''' <summary>One record to finish: its ID, the finish date and the leave reason.</summary>
    Public Class PupilFinish
        Public Property RecordId As Guid
        Public Property FinishDate As Date
        Public Property LeaveReason As Guid?
    End Class

    Public Event PupilFinishDateEntered(ByVal pupilFinishList As List(Of PupilFinish))

    Private m_RecordId As Guid
    Private m_StartDate As Date
    Private m_EndDate As Date
    Private m_RecordType As String

    Protected Overrides Sub SetFunctionKey()
        MyBase.m_FunctionKey = "PupilFinish"
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ComboLookup.LookupLeaveReason(cbxLeaveReason, True)
    End Sub

    ''' <summary>
    ''' The finish date may not fall before FromDate. RecordType is "T" for a tuition.
    ''' </summary>
    Public Sub Display(ByVal RecordId As Guid, ByVal StartDate As Date, ByVal PupilName As String, ByVal VenueDsc As String,
                       ByVal FromDate As Date, ByVal EndDate As Date, ByVal EndDateDsc As String, ByVal RecordType As String)
        m_RecordId = RecordId
        m_StartDate = FromDate
        m_EndDate = EndDate
        m_RecordType = RecordType

        lblPupilInfo.Text = String.Format("{0}{1}{2}{1}Started {3}", PupilName, vbCrLf, VenueDsc, Format(StartDate, "dd-MMM-yyyy"))
        rdoEndOfProvision.Text = String.Format("End of {0} ({1})", EndDateDsc, Format(EndDate, "dd-MMM-yyyy"))
        dtpFinishDate.Value = Now.Date
        dtpFinishDate.Enabled = rdoSpecifiedDate.Checked
        Me.ShowDialog()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Dim FinishDate As Date
        If rdoEndOfProvision.Checked Then
            FinishDate = m_EndDate
        Else
            If dtpFinishDate.Value Is Nothing Then
                Tortenix.CoreV4.CoreFunctions.ShowErrorMessage("Please enter the finish date", "Finish Date")
                Exit Sub
            End If
            FinishDate = CDate(dtpFinishDate.Value).Date
        End If
        If FinishDate < m_StartDate Then
            Tortenix.CoreV4.CoreFunctions.ShowErrorMessage(String.Format("The finish date cannot be before {0}", Format(m_StartDate, "dd-MMM-yyyy")), "Finish Date")
            Exit Sub
        End If

        Dim Finish As New PupilFinish
        Finish.RecordId = m_RecordId
        Finish.FinishDate = FinishDate
        If TypeOf cbxLeaveReason.Value Is Guid Then Finish.LeaveReason = CType(cbxLeaveReason.Value, Guid)

        Me.DialogResult = DialogResult.OK
        RaiseEvent PupilFinishDateEntered(New List(Of PupilFinish) From {Finish})
        Me.Close()
    End Sub

    Private Sub rdoSpecifiedDate_CheckedChanged(sender As Object, e As EventArgs) Handles rdoSpecifiedDate.CheckedChanged
        dtpFinishDate.Enabled = rdoSpecifiedDate.Checked
    End Sub

End Class
