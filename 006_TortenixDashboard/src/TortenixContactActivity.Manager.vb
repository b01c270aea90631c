Imports Tortenix.CoreV4.Common
Imports Tortenix.DataObject.Models

''' <summary>
''' The control as the contact activity manager shows it: the signed-in user's activity with all
''' contacts, read once by Display and narrowed by the manager's tree (SetFilter).
''' </summary>
Partial Public Class TortenixContactActivity

    ''' <summary>
    ''' Progress of reading the activity list; 100 when it is done.
    ''' </summary>
    Public Event ProgressPercentage(ByVal msg As String, ByVal Percentage As Integer)

    Private m_UserActivityList As List(Of tblContactActivity)

    ''' <summary>
    ''' Reads the signed-in user's activity with all contacts and shows all of it.
    ''' </summary>
    Public Sub Display(ByVal dShowPopupMenu As [Delegate])
        m_dShowPopupMenu = dShowPopupMenu
        m_FunctionKey = "ContactActivityManager"
        m_ContactID = Guid.Empty

        RaiseEvent ProgressPercentage("Reading contact activities", 0)
        Using ca As New Tortenix.CoreV4.ContactActivity(Tortenix.CoreV4.Common.ConnectionKey)
            m_UserActivityList = ca.GetContactActivityList(CurrenttblUser.UserID)
        End Using
        Modified = False

        SetFilter("")
        RaiseEvent ProgressPercentage("", 100)
    End Sub

    ''' <summary>
    ''' Shows the activities of the tree node's key: a group (Mail, SMS, Phone, Letters, Tasks)
    ''' shows all of its kinds, a child node one kind or, for tasks, the open or completed ones.
    ''' An unknown key shows everything.
    ''' </summary>
    Public Sub SetFilter(ByVal Key As String)
        If m_UserActivityList Is Nothing Then Exit Sub

        Dim Types As tblContactActivity.ContactActivityTypeEnum() = Nothing
        Dim Condition As Func(Of tblContactActivity, Boolean) = Nothing
        Select Case Key
            Case "Mail"
                Types = {tblContactActivity.ContactActivityTypeEnum.EmailSent, tblContactActivity.ContactActivityTypeEnum.EmailReceived}
            Case "MailSentItems"
                Types = {tblContactActivity.ContactActivityTypeEnum.EmailSent}
            Case "SMS"
                Types = {tblContactActivity.ContactActivityTypeEnum.TextSent, tblContactActivity.ContactActivityTypeEnum.TextReceived}
            Case "SMSSentItems"
                Types = {tblContactActivity.ContactActivityTypeEnum.TextSent}
            Case "Phone"
                Types = {tblContactActivity.ContactActivityTypeEnum.PhoneCall, tblContactActivity.ContactActivityTypeEnum.PhoneCallReceived}
            Case "CallsMade"
                Types = {tblContactActivity.ContactActivityTypeEnum.PhoneCall}
            Case "CallsReceived"
                Types = {tblContactActivity.ContactActivityTypeEnum.PhoneCallReceived}
            Case "Letters"
                Types = {tblContactActivity.ContactActivityTypeEnum.LetterSent, tblContactActivity.ContactActivityTypeEnum.LetterReceived}
            Case "LettersSent"
                Types = {tblContactActivity.ContactActivityTypeEnum.LetterSent}
            Case "LettersReceived"
                Types = {tblContactActivity.ContactActivityTypeEnum.LetterReceived}
            Case "Tasks"
                Condition = Function(O) O.ScheduledTime.HasValue
            Case "TasksToDo"
                Condition = Function(O) O.ScheduledTime.HasValue AndAlso Not O.Completed.HasValue
            Case "TasksCompleted"
                Condition = Function(O) O.ScheduledTime.HasValue AndAlso O.Completed.HasValue
        End Select
        If Types IsNot Nothing Then Condition = Function(O) Types.Contains(CType(O.ContactActivityType, tblContactActivity.ContactActivityTypeEnum))

        ' The shown list holds the same rows as the whole list, so annotations edited in it are
        ' saved by UpdateContactActivity.
        m_tblContactActivityList = If(Condition Is Nothing, m_UserActivityList.ToList, m_UserActivityList.Where(Condition).ToList)
        bsContactActivity.DataSource = m_tblContactActivityList
        dgContactActivity.DataSource = bsContactActivity.DataSource

        For row As Integer = 0 To dgContactActivity.Rows.Count - 1
            dgContactActivity.Rows(row).PerformAutoSize()
        Next
        If dgContactActivity.Rows.Count > 0 Then
            dgContactActivity.Rows(0).Activated = True
        End If
    End Sub

End Class
