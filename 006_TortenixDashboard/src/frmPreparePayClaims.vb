''' <summary>
''' Prepares teacher pay claims up to the date picked on the form. StartProcess first asks Teacher
''' for a pre-check of issues for that date. If any come back, they are shown in the grid in the
''' lower panel and the run stops. Otherwise it calls the preparation steps in a fixed order,
''' updating the status text before each one. GetProcessOptions describes the run using the same
''' date picker value.
''' </summary>
Public Class frmPreparePayClaims


    Protected Overrides Sub SetFunctionKey()
        Me.m_FunctionKey = "PreparePayClaims"
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        dtpPayClaimDate.Value = Now.Date

        ' The lower panel holds the issues grid and stays hidden until the pre-check returns
        ' issues.
        SplitContainer1.Panel2Collapsed = True


    End Sub

    Private Sub frmProgressGroupMembers_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        InitialiseFunction()


    End Sub

    Public Overrides Sub GetProcessOptions(ByRef Options As List(Of String))
        With Options
            .Add(String.Format("Prepare claims until {0}", Format(dtpPayClaimDate.Value, "dd-MMM-yyyy")))
            ' Prelist is always reported as N.
            .Add(String.Format("Prelist? {0}", "N"))
        End With
    End Sub

    Public Overrides Function StartProcess() As Boolean

        ' Clearing the grid and hiding the panel stops issues from an earlier run staying on
        ' screen.
        dgIssues.DataSource = Nothing

        SplitContainer1.Panel2Collapsed = True

        Dim PayClaimDate As Date = Nothing

        PayClaimDate = dtpPayClaimDate.Value.date

        Dim Issues As New List(Of DataObject.dtoTeacherPayClaimIssues)

        Using tSchool As New Teacher(CoreV4.Common.ConnectionKey)
            Issues = tSchool.ProcessPayClaimsCheck(PayClaimDate)
        End Using


        ' Any issue at all blocks the run, so DeletePayClaims and the later steps are never
        ' reached.
        If Issues.Count <> 0 Then

            dgIssues.DataSource = Issues
            SplitContainer1.Panel2Collapsed = False

            Return False

        End If

        ' This is fixed at True, so the old-claims check always runs.
        Dim CheckOldPayClaims As Boolean = True

        Try

            Dim DiaryEntries As Integer = 0
            Dim NoDE As Integer = 0

            Using tSchool As New Teacher(CoreV4.Common.ConnectionKey)
                Me.setStatusText("Preparing Claims.")
                tSchool.DeletePayClaims()
                If CheckOldPayClaims Then
                    Me.setStatusText("Checking Pay Claims.")
                    tSchool.CheckAndProcessOldPayClaims(PayClaimDate, True)
                End If

                Me.setStatusText("Getting Diary Entries.")
                tSchool.GetAndProcessDiaryPayClaims(PayClaimDate, True)

                Me.setStatusText("Getting Event Entries.")
                tSchool.GetAndProcessEventPayClaims(PayClaimDate, True)

                Me.setStatusText("Processing Additional Payments.")
                tSchool.GetAndProcessAdditonalPayments(PayClaimDate, True)
                Me.setStatusText("Process Complete.")
            End Using

            Tortenix.CoreV4.CoreFunctions.ShowMessage("Process Complete", "Process Pay Claims")

        Catch ex As Exception

            ' An exception in any step skips the steps after it and makes the run report failure.
            Tortenix.CoreV4.CoreFunctions.ShowMessage("Process Failed - " & ex.Message, "Process Pay Claims")
            Return False

        End Try

        Return True

    End Function




End Class
