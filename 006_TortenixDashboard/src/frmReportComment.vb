Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4

''' <summary>
''' Record card for report comments: the stock comments of pupil reports, by category.
''' </summary>
Public Class frmReportComment

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "ReportComment"
    End Sub

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Fill the lookups.
        ComboLookup.LookupReportCommentCategory(cbxReportCommentCategory)

        'Define the communication and extract menu items associated with this record card.
        DefineCommunicationAndExtractMenuItems("{CommentText}", "Report Comments", Common.PluginDefinition.GetCommunicationInfo("tblReportComment"))

        'Wire up Modified event handler
        AddHandler txtCommentText.TextChanged, AddressOf FormDataChanged
        AddHandler cbxReportCommentCategory.ValueChanged, AddressOf FormDataChanged

        'Set the active control of this form
        Me.ActiveControl = txtCommentText

    End Sub
#End Region

#Region "Local Variables"
    Dim tblReportComment As tblReportComment
#End Region

    ''' <summary>
    ''' A comment belongs to a category: with no category set up this says so and returns False.
    ''' </summary>
    Public Function CanShow() As Boolean
        Using proxy As New ReportCommentCategory(Common.ConnectionKey)
            If proxy.ReportCommentCategoryLookup(False).Count = 0 Then
                ShowErrorMessage("Please create a report comment category before using this function", "Report Comment")
                Return False
            End If
        End Using
        Return True
    End Function

    ''' <summary>
    ''' An empty ID gives a blank new report comment; otherwise it is loaded and the lookup is
    ''' synced to it. Returns its ID, or Guid.Empty if loading fails.
    ''' </summary>
    Public Overrides Function Populate(ByVal DisplayType As formDisplayType, ByVal ID As Guid) As Guid

        'Set focus to the first Form element.
        txtCommentText.Focus()

        'Get the display type.
        CurDisplayType = DisplayType

        If ID = Guid.Empty Then

            'No ID value - create a blank report comment.
            tblReportComment = New tblReportComment
            Exists = False
        Else
            Try
                'Sync ID with Lookup View and BindingMgr
                SyncLookupView(ID)

                Using proxy As New ReportComment(Common.ConnectionKey)
                    tblReportComment = proxy.GetReportComment(ID)
                End Using

                Exists = True

            Catch ex As Exception
                ShowErrorMessage(ex.Message, "Report Comment")
                'Return an empty ID when an invalid ID is referenced.
                Exit Function
            End Try
        End If

        If tblReportComment Is Nothing Then
            tblReportComment = New tblReportComment
            Me.Exists = False
        End If

        ID = tblReportComment.ReportComment

        Me.RecordCardDTO = tblReportComment

        DisplayData()

        Return ID
    End Function
    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As EventArgs)
        Modified = True
    End Sub
    Public Overrides Function ValidateData() As String

        Using proxy As New ReportComment(Common.ConnectionKey)
            Return proxy.ValidateReportComment(tblReportComment)
        End Using

    End Function

    Public Overrides Function UpdateOK() As Boolean

        Try
            If CurDisplayType = formDisplayType.Searching AndAlso Not (tblReportComment.ChangeTracker.State = ObjectState.Deleted) Then

                'Put the record into the lookup list, so the list shows it at once.
                Dim tmpLookup As dtoReportCommentLookup

                If Exists Then
                    tmpLookup = DirectCast(LKbm.Current, dtoReportCommentLookup)
                Else
                    tmpLookup = New dtoReportCommentLookup
                    LKView.Add(tmpLookup)
                End If

                tmpLookup.ID = tblReportComment.ReportComment
                tmpLookup.ReportCommentCategory = tblReportComment.ReportCommentCategory
                tmpLookup.CategoryDsc = cbxReportCommentCategory.Text
                tmpLookup.RecordDsc = tblReportComment.CommentText

                'Tell the Display DataGrid which record to show.
                Dim LKpos As Integer = LKbm.Position
                LKbm.Position += 1
                LKbm.Position -= 1
                LKbm.Position = LKpos

            End If

            Using proxy As New ReportComment(Common.ConnectionKey)
                proxy.UpdateReportComment(UpdateContext, tblReportComment)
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
        txtCommentText.Text = tblReportComment.CommentText
        cbxReportCommentCategory.Value = tblReportComment.ReportCommentCategory

        'Turn off the Modified flag.
        Modified = False
    End Sub
    Public Overrides Sub UpdateData()
        'Assign Report Comment properties.
        tblReportComment.CommentText = txtCommentText.Text
        If TypeOf cbxReportCommentCategory.Value Is Guid Then tblReportComment.ReportCommentCategory = DirectCast(cbxReportCommentCategory.Value, Guid)
    End Sub
    Private Sub frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' -- Set the Form caption, delete button & status bar
        Me.InitialiseFunction()
    End Sub
End Class
