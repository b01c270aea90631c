Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4

''' <summary>
''' Record card for report techniques: the techniques pupil reports assess, by category.
''' </summary>
Public Class frmReportTechnique

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "ReportTechnique"
    End Sub

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Fill the lookups.
        ComboLookup.LookupReportTechniqueCategory(cbxReportTechniqueCategory)

        'Define the communication and extract menu items associated with this record card.
        DefineCommunicationAndExtractMenuItems("{TechniqueDsc}", "Report Techniques", Common.PluginDefinition.GetCommunicationInfo("tblReportTechnique"))

        'Wire up Modified event handler
        AddHandler txtTechniqueDsc.TextChanged, AddressOf FormDataChanged
        AddHandler cbxReportTechniqueCategory.ValueChanged, AddressOf FormDataChanged

        'Set the active control of this form
        Me.ActiveControl = txtTechniqueDsc

    End Sub
#End Region

#Region "Local Variables"
    Dim tblReportTechnique As tblReportTechnique
#End Region

    ''' <summary>
    ''' A technique belongs to a category: with no category set up this says so and returns False.
    ''' </summary>
    Public Function CanShow() As Boolean
        Using proxy As New ReportTechniqueCategory(Common.ConnectionKey)
            If proxy.ReportTechniqueCategoryLookup(False).Count = 0 Then
                ShowErrorMessage("Please create a report technique category before using this function", "Report Technique")
                Return False
            End If
        End Using
        Return True
    End Function

    ''' <summary>
    ''' An empty ID gives a blank new report technique; otherwise it is loaded and the lookup is
    ''' synced to it. Returns its ID, or Guid.Empty if loading fails.
    ''' </summary>
    Public Overrides Function Populate(ByVal DisplayType As formDisplayType, ByVal ID As Guid) As Guid

        'Set focus to the first Form element.
        txtTechniqueDsc.Focus()

        'Get the display type.
        CurDisplayType = DisplayType

        If ID = Guid.Empty Then

            'No ID value - create a blank report technique.
            tblReportTechnique = New tblReportTechnique
            Exists = False
        Else
            Try
                'Sync ID with Lookup View and BindingMgr
                SyncLookupView(ID)

                Using proxy As New ReportTechnique(Common.ConnectionKey)
                    tblReportTechnique = proxy.GetReportTechnique(ID)
                End Using

                Exists = True

            Catch ex As Exception
                ShowErrorMessage(ex.Message, "Report Technique")
                'Return an empty ID when an invalid ID is referenced.
                Exit Function
            End Try
        End If

        If tblReportTechnique Is Nothing Then
            tblReportTechnique = New tblReportTechnique
            Me.Exists = False
        End If

        ID = tblReportTechnique.ReportTechnique

        Me.RecordCardDTO = tblReportTechnique

        DisplayData()

        Return ID
    End Function
    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As EventArgs)
        Modified = True
    End Sub
    Public Overrides Function ValidateData() As String

        Using proxy As New ReportTechnique(Common.ConnectionKey)
            Return proxy.ValidateReportTechnique(tblReportTechnique)
        End Using

    End Function

    Public Overrides Function UpdateOK() As Boolean

        Try
            If CurDisplayType = formDisplayType.Searching AndAlso Not (tblReportTechnique.ChangeTracker.State = ObjectState.Deleted) Then

                'Put the record into the lookup list, so the list shows it at once.
                Dim tmpLookup As dtoReportTechniqueLookup

                If Exists Then
                    tmpLookup = DirectCast(LKbm.Current, dtoReportTechniqueLookup)
                Else
                    tmpLookup = New dtoReportTechniqueLookup
                    LKView.Add(tmpLookup)
                End If

                tmpLookup.ID = tblReportTechnique.ReportTechnique
                tmpLookup.TechniqueDsc = tblReportTechnique.TechniqueDsc
                tmpLookup.CategoryDsc = cbxReportTechniqueCategory.Text

                'Tell the Display DataGrid which record to show.
                Dim LKpos As Integer = LKbm.Position
                LKbm.Position += 1
                LKbm.Position -= 1
                LKbm.Position = LKpos

            End If

            Using proxy As New ReportTechnique(Common.ConnectionKey)
                proxy.UpdateReportTechnique(UpdateContext, tblReportTechnique)
            End Using

            Modified = False

            Return True

        Catch ex As Exception
            ShowErrorMessage(ex.Message, "Update Error")
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Modified is cleared after filling because setting the controls raises their change
    ''' events, which set it.
    ''' </summary>
    Private Sub DisplayData()

        'Fill control values.
        txtTechniqueDsc.Text = tblReportTechnique.TechniqueDsc
        cbxReportTechniqueCategory.Value = tblReportTechnique.ReportTechniqueCategory

        'Turn off the Modified flag.
        Modified = False
    End Sub
    Public Overrides Sub UpdateData()
        'Assign Report Technique properties.
        tblReportTechnique.TechniqueDsc = txtTechniqueDsc.Text
        If TypeOf cbxReportTechniqueCategory.Value Is Guid Then tblReportTechnique.ReportTechniqueCategory = DirectCast(cbxReportTechniqueCategory.Value, Guid)
    End Sub
    Private Sub frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' -- Set the Form caption, delete button & status bar
        Me.InitialiseFunction()
    End Sub
End Class
