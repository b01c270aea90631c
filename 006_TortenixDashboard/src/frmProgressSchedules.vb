Imports Tortenix.CoreV4
''' <summary>
''' Progresses every schedule due to move on from a year: the service lists each school or centre
''' with the activity plan it progresses from, and each is progressed in turn.
''' </summary>
Public Class frmProgressSchedules

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "ProgressSchedules"
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ComboLookup.LookupYears(cbxProgressFromYear)
        cbxProgressFromYear.Value = CShort(Now.Year - 1)
    End Sub

    Private Sub frmProgressSchedules_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitialiseFunction()
    End Sub

    Public Overrides Sub GetProcessOptions(ByRef Options As List(Of String))
        Options.Add(String.Format("Venues : {0}", If(rdoCentre.Checked, "Centres", "Schools")))
        Options.Add(String.Format("Progress from year : {0}", cbxProgressFromYear.Value))
        Options.Add(String.Format("Progress remission information? {0}", IIf(chkProgressRemissionInfo.Checked, "Y", "N")))
    End Sub

    Public Overrides Function StartProcess() As Boolean
        If cbxProgressFromYear.Value Is Nothing Then
            CoreFunctions.ShowErrorMessage("Please select the year to progress from", "Progress Schedules")
            Return False
        End If

        Dim VenueContactCategory As Integer = If(rdoCentre.Checked, ContactCategoryEnum.Centre, ContactCategoryEnum.School)
        Dim FromYear As Short = CShort(cbxProgressFromYear.Value)
        Dim Errors As New List(Of String)

        Using db As New PupilTuition(Common.ConnectionKey)
            setStatusText("Finding schedules to progress...")
            ' Each entry is a venue and the activity plan it progresses from.
            Dim Venues As Dictionary(Of Guid, Guid) = db.GetListOfVenuesToProgress(UpdateContext, VenueContactCategory, FromYear)
            setProgressMaximum(Venues.Count)
            Dim ct As Integer = 0
            For Each Venue In Venues
                ct += 1
                setStatusText(String.Format("Progressing schedules {0}/{1}", ct, Venues.Count))
                setProgressValue(ct)
                Dim Result As Manager.DataObject.dtoProcessResult = db.ProgressPupils(UpdateContext, VenueContactCategory, FromYear, chkProgressRemissionInfo.Checked, Venue.Key, Venue.Value)
                If Not Result.Successful AndAlso Result.ErrorList IsNot Nothing Then Errors.AddRange(Result.ErrorList)
            Next
            setStatusText(String.Format("Process Complete - {0} schedules progressed", Venues.Count))
        End Using

        If Errors.Count > 0 Then
            CoreFunctions.ShowErrorMessage(String.Join(vbCrLf, Errors), "Progress Schedules")
            Return False
        End If
        CoreFunctions.ShowMessage("Schedules progressed", "Progress Schedules")
        Return True
    End Function

End Class
