Imports Tortenix.CoreV4
''' <summary>
''' Moves the pupils of every school or centre, or of the one chosen, on from a year into the
''' next year's tuition.
''' </summary>
Public Class frmProgressPupils

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "ProgressPupils"
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ComboLookup.LookupYears(cbxProgressFromYear)
        cbxProgressFromYear.Value = CShort(Now.Year - 1)
        ComboLookup.LookupSchool(cbxVenue)
    End Sub

    Private Sub frmProgressPupils_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitialiseFunction()
    End Sub

    Private ReadOnly Property VenueContactCategory As Integer
        Get
            If rdoCentre.Checked Then Return ContactCategoryEnum.Centre
            Return ContactCategoryEnum.School
        End Get
    End Property

    Public Overrides Sub GetProcessOptions(ByRef Options As List(Of String))
        Options.Add(String.Format("Venues : {0}", If(rdoCentre.Checked, "Centres", "Schools")))
        Options.Add(String.Format("Progress from year : {0}", cbxProgressFromYear.Value))
        Options.Add(String.Format("Progress remission information? {0}", IIf(chkProgressRemissionInfo.Checked, "Y", "N")))
    End Sub

    Public Overrides Function StartProcess() As Boolean
        If cbxProgressFromYear.Value Is Nothing Then
            CoreFunctions.ShowErrorMessage("Please select the year to progress from", "Progress Pupils")
            Return False
        End If
        If chkVenue.Checked AndAlso cbxVenue.Value Is Nothing Then
            CoreFunctions.ShowErrorMessage("Please select a venue", "Progress Pupils")
            Return False
        End If

        Dim Result As Manager.DataObject.dtoProcessResult
        setStatusText("Progressing pupils...")
        Using db As New PupilTuition(Common.ConnectionKey)
            ' Guid.Empty for the venue and activity plan progresses every venue of the category.
            Result = db.ProgressPupils(UpdateContext, VenueContactCategory, CShort(cbxProgressFromYear.Value), chkProgressRemissionInfo.Checked, If(chkVenue.Checked, CType(cbxVenue.Value, Guid), Guid.Empty), Guid.Empty)
        End Using

        If Result.Successful Then
            setStatusText("Process Complete")
            CoreFunctions.ShowMessage("Pupils progressed", "Progress Pupils")
        Else
            setStatusText("Process Failed")
            CoreFunctions.ShowErrorMessage(String.Join(vbCrLf, Result.ErrorList), "Progress Pupils")
        End If
        Return Result.Successful
    End Function

    Private Sub chkVenue_CheckedChanged(sender As Object, e As EventArgs) Handles chkVenue.CheckedChanged
        cbxVenue.Visible = chkVenue.Checked
    End Sub

    ''' <summary>
    ''' The venue list follows the category; a venue chosen before is cleared.
    ''' </summary>
    Private Sub rdoCentre_CheckedChanged(sender As Object, e As EventArgs) Handles rdoCentre.CheckedChanged
        cbxVenue.Value = Nothing
        If rdoCentre.Checked Then
            ComboLookup.LookupCentre(cbxVenue)
        Else
            ComboLookup.LookupSchool(cbxVenue)
        End If
    End Sub

End Class
