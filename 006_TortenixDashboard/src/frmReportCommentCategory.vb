Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4

''' <summary>
''' Record card for report comment categories: the categories of report comments.
''' </summary>
Public Class frmReportCommentCategory

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "ReportCommentCategory"
    End Sub

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Define the communication and extract menu items associated with this record card.
        DefineCommunicationAndExtractMenuItems("{CategoryDsc}", "Report Comment Categories", Common.PluginDefinition.GetCommunicationInfo("tblReportCommentCategory"))

        'Wire up Modified event handler
        AddHandler txtCategoryDsc.TextChanged, AddressOf FormDataChanged

        'Set the active control of this form
        Me.ActiveControl = txtCategoryDsc

    End Sub
#End Region

#Region "Local Variables"
    Dim tblReportCommentCategory As tblReportCommentCategory
#End Region

    ''' <summary>
    ''' An empty ID gives a blank new report comment category; otherwise it is loaded and the lookup is
    ''' synced to it. Returns its ID, or Guid.Empty if loading fails.
    ''' </summary>
    Public Overrides Function Populate(ByVal DisplayType As formDisplayType, ByVal ID As Guid) As Guid

        'Set focus to the first Form element.
        txtCategoryDsc.Focus()

        'Get the display type.
        CurDisplayType = DisplayType

        If ID = Guid.Empty Then

            'No ID value - create a blank report comment category.
            tblReportCommentCategory = New tblReportCommentCategory
            Exists = False
        Else
            Try
                'Sync ID with Lookup View and BindingMgr
                SyncLookupView(ID)

                Using proxy As New ReportCommentCategory(Common.ConnectionKey)
                    tblReportCommentCategory = proxy.GetReportCommentCategory(ID)
                End Using

                Exists = True

            Catch ex As Exception
                ShowErrorMessage(ex.Message, "Report Comment Category")
                'Return an empty ID when an invalid ID is referenced.
                Exit Function
            End Try
        End If

        If tblReportCommentCategory Is Nothing Then
            tblReportCommentCategory = New tblReportCommentCategory
            Me.Exists = False
        End If

        ID = tblReportCommentCategory.ReportCommentCategory

        Me.RecordCardDTO = tblReportCommentCategory

        DisplayData()

        Return ID
    End Function
    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As EventArgs)
        Modified = True
    End Sub
    Public Overrides Function ValidateData() As String

        Using proxy As New ReportCommentCategory(Common.ConnectionKey)
            Return proxy.ValidateReportCommentCategory(tblReportCommentCategory)
        End Using

    End Function

    Public Overrides Function UpdateOK() As Boolean

        Try
            If CurDisplayType = formDisplayType.Searching AndAlso Not (tblReportCommentCategory.ChangeTracker.State = ObjectState.Deleted) Then

                'Put the record into the lookup list, so the list shows it at once.
                Dim tmpLookup As dtoReportCommentCategoryLookup

                If Exists Then
                    tmpLookup = DirectCast(LKbm.Current, dtoReportCommentCategoryLookup)
                Else
                    tmpLookup = New dtoReportCommentCategoryLookup
                    LKView.Add(tmpLookup)
                End If

                tmpLookup.ID = tblReportCommentCategory.ReportCommentCategory
                tmpLookup.CategoryDsc = tblReportCommentCategory.CategoryDsc

                'Tell the Display DataGrid which record to show.
                Dim LKpos As Integer = LKbm.Position
                LKbm.Position += 1
                LKbm.Position -= 1
                LKbm.Position = LKpos

            End If

            Using proxy As New ReportCommentCategory(Common.ConnectionKey)
                proxy.UpdateReportCommentCategory(UpdateContext, tblReportCommentCategory)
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
        txtCategoryDsc.Text = tblReportCommentCategory.CategoryDsc

        'Turn off the Modified flag.
        Modified = False
    End Sub
    Public Overrides Sub UpdateData()
        'Assign Report Comment Category properties.
        tblReportCommentCategory.CategoryDsc = txtCategoryDsc.Text
    End Sub
    Private Sub frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' -- Set the Form caption, delete button & status bar
        Me.InitialiseFunction()
    End Sub
End Class
