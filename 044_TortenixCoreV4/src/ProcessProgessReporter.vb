Public Class ProcessProgessReporter

    'Report process reporting Delegate
    Private m_ReportProcessResult As [Delegate]

    'ProgressText Delegate Definition
    Private m_dSetProgressText As [Delegate]

    'ProgressProgressValue Delegate Definition
    Private m_dSetProgressValue As [Delegate]

    'ProgressProgressMaximum Delegate Definition
    Private m_dSetProgressMaximum As [Delegate]

    'ProgressPercentage Delegate Definition
    Private m_dSetProgressPercentage As [Delegate]


    Public Sub New()

    End Sub

    'Initialisation with Progress bar
    Public Sub New(dSetProgressText As dSetProgressText, dSetProgressValue As dsetProgressValue, dsetProgressMaximum As dsetProgressMaximum)
        m_dSetProgressText = dSetProgressText
        m_dSetProgressValue = dSetProgressValue
        m_dSetProgressMaximum = dsetProgressMaximum
    End Sub

    'Initialisation without an ProgessBar
    Public Sub New(dSetProgressText As dSetProgressText, dSetProgressPercentage As dSetProgressPrecentage)
        m_dSetProgressText = dSetProgressText
        m_dSetProgressPercentage = dSetProgressPercentage
    End Sub

    'Initialisation with Progress bar
    Public Sub New(dSetProgressText As dSetProgressText, dSetProgressValue As dsetProgressValue, dsetProgressMaximum As dsetProgressMaximum, dReportProcessResult As dReportProcessResult)
        m_dSetProgressText = dSetProgressText
        m_dSetProgressValue = dSetProgressValue
        m_dSetProgressMaximum = dsetProgressMaximum
        m_ReportProcessResult = dReportProcessResult
    End Sub

    'Initialisation without an ProgessBar
    Public Sub New(dSetProgressText As dSetProgressText, dSetProgressPercentage As dSetProgressPrecentage, dReportProcessResult As dReportProcessResult)
        m_dSetProgressText = dSetProgressText
        m_dSetProgressPercentage = dSetProgressPercentage
        m_ReportProcessResult = dReportProcessResult
    End Sub


    ''' <summary>
    ''' Report the process result
    ''' </summary>
    ''' <param name="result">TortenixProcessResult</param>
    ''' <remarks>Allows process call to report the result</remarks>
    Public Sub ReportProcessResult(result As TortenixProcessResult)
        If m_ReportProcessResult IsNot Nothing Then m_ReportProcessResult.DynamicInvoke(New Object() {result})
    End Sub

    ''' <summary>
    ''' Sets the current descriptive text 
    ''' </summary>
    ''' <param name="progressText">Text: Example: "Processing ..."</param>
    ''' <remarks>Allows process call to set the descriptive text indicator according to its current process</remarks>
    Public Sub SetProgressText(progressText As String)
        If m_dSetProgressText IsNot Nothing Then m_dSetProgressText.DynamicInvoke(New Object() {progressText})
    End Sub
    ''' <summary>
    ''' Sets the current value of progress units the process has completed
    ''' </summary>
    ''' <param name="ProgressValue">Integer: Example: "32"</param>
    ''' <remarks>Allows process call to indicate the number of units of its total process has completed</remarks>
    Public Sub SetProgressValue(ProgressValue As Integer)
        If m_dSetProgressValue IsNot Nothing Then m_dSetProgressValue.DynamicInvoke(New Object() {ProgressValue})
    End Sub

    ''' <summary>
    ''' Sets the total number of process units the process has to confirm
    ''' </summary>
    ''' <param name="ProgressMaximum">Integer: Exmaple: "102"</param>
    ''' <remarks>Allows process call to indicate the total number of its process units</remarks>
    Public Sub SetProgressMaximum(ProgressMaximum As Integer)
        If m_dSetProgressMaximum IsNot Nothing Then m_dSetProgressMaximum.DynamicInvoke(New Object() {ProgressMaximum})
    End Sub


    ''' <summary>
    ''' Sets current percentage of the process has completed.
    ''' </summary>
    ''' <param name="ProgressPercentage">Double: Example: 0.9849 (ie 98.49% Complete)</param>
    ''' <remarks>Allows process call to report the percentage of its total process has completed</remarks>
    Public Sub SetProgressPercentage(ProgressPercentage As Double)
        If m_dSetProgressPercentage IsNot Nothing Then
            m_dSetProgressPercentage.DynamicInvoke(New Object() {ProgressPercentage})
        ElseIf m_dSetProgressValue IsNot Nothing AndAlso m_dSetProgressMaximum IsNot Nothing Then
            'MAKE use of progressvalue and progressmaximum to represent the percentage as we can
            m_dSetProgressMaximum.DynamicInvoke(New Object() {100}) '100%
            m_dSetProgressValue.DynamicInvoke(New Object() {CInt(ProgressPercentage * 100)}) 'Set the current percentage
        End If
    End Sub

    ''' <summary>
    ''' Combined Set Progress [Only availabile with progress bar]
    ''' </summary>
    ''' <param name="ProgressText">Represents the processing text</param>
    ''' <param name="ProgressValue">Represents the total number of process units it had completed</param>
    ''' <param name="ProgressMaximum">Reprsents the total number of process units this process has</param>
    Public Sub SetProgress(ProgressText As String, ProgressValue As Integer, ProgressMaximum As Integer)
        SetProgressMaximum(ProgressMaximum)
        SetProgressText($"{ProgressText} - ({ProgressValue}/{ProgressMaximum}) - Please Wait...")
        SetProgressValue(ProgressValue)
    End Sub

    ''' <summary>
    ''' Combined Set Progress [only availabile without progressbar]
    ''' </summary>
    ''' <param name="ProgressText">Preesents the processtin text</param>
    ''' <param name="ProgressPercentage">Repesets the percentage this process has completed</param>
    Public Sub SetProgress(ProgressText As String, ProgressPercentage As Double)
        SetProgressText(ProgressText)
        SetProgressPercentage(ProgressPercentage)
    End Sub

    ''' <summary>
    ''' Reset all progres bar and text
    ''' </summary>
    Public Sub ResetProgress()
        SetProgressText("")
        SetProgressValue(0)
        SetProgressMaximum(0)
    End Sub


End Class
