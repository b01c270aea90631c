Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4

''' <summary>
''' Record card for teacher contracts: the contracts teachers are employed on; the current academic year's allowances are loaded with it.
''' </summary>
Public Class frmTeacherContract

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "TeacherContract"
    End Sub

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Define the communication and extract menu items associated with this record card.
        DefineCommunicationAndExtractMenuItems("{TeacherContractDsc}", "Teacher Contracts", Common.PluginDefinition.GetCommunicationInfo("tblTeacherContract"))

        'Wire up Modified event handler
        AddHandler txtTeacherContractDsc.TextChanged, AddressOf FormDataChanged

        'Set the active control of this form
        Me.ActiveControl = txtTeacherContractDsc

    End Sub
#End Region

#Region "Local Variables"
    Dim tblTeacherContract As tblTeacherContract
#End Region

    Private Shared Function CurrentAcademicYear() As Integer
        ' Months before September count toward the academic year that began the previous
        ' calendar year.
        If Now.Month < 9 Then Return Now.Year - 1
        Return Now.Year
    End Function

    ''' <summary>
    ''' An empty ID gives a blank new teacher contract; otherwise it is loaded and the lookup is
    ''' synced to it. Returns its ID, or Guid.Empty if loading fails.
    ''' </summary>
    Public Overrides Function Populate(ByVal DisplayType As formDisplayType, ByVal ID As Guid) As Guid

        'Set focus to the first Form element.
        txtTeacherContractDsc.Focus()

        'Get the display type.
        CurDisplayType = DisplayType

        If ID = Guid.Empty Then

            'No ID value - create a blank teacher contract.
            tblTeacherContract = New tblTeacherContract
            Exists = False
        Else
            Try
                'Sync ID with Lookup View and BindingMgr
                SyncLookupView(ID)

                Using proxy As New TeacherContract(Common.ConnectionKey)
                    tblTeacherContract = proxy.GetTeacherContract(ID, CurrentAcademicYear())
                End Using

                Exists = True

            Catch ex As Exception
                ShowErrorMessage(ex.Message, "Teacher Contract")
                'Return an empty ID when an invalid ID is referenced.
                Exit Function
            End Try
        End If

        If tblTeacherContract Is Nothing Then
            tblTeacherContract = New tblTeacherContract
            Me.Exists = False
        End If

        ID = tblTeacherContract.TeacherContract

        Me.RecordCardDTO = tblTeacherContract

        DisplayData()

        Return ID
    End Function
    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As EventArgs)
        Modified = True
    End Sub
    Public Overrides Function ValidateData() As String

        Using proxy As New TeacherContract(Common.ConnectionKey)
            Return proxy.ValidateTeacherContract(tblTeacherContract)
        End Using

    End Function

    Public Overrides Function UpdateOK() As Boolean

        Try
            If CurDisplayType = formDisplayType.Searching AndAlso Not (tblTeacherContract.ChangeTracker.State = ObjectState.Deleted) Then

                'Put the record into the lookup list, so the list shows it at once.
                Dim tmpLookup As dtoTeacherContractLookup

                If Exists Then
                    tmpLookup = DirectCast(LKbm.Current, dtoTeacherContractLookup)
                Else
                    tmpLookup = New dtoTeacherContractLookup
                    LKView.Add(tmpLookup)
                End If

                tmpLookup.ID = tblTeacherContract.TeacherContract
                tmpLookup.TeacherContractDsc = tblTeacherContract.TeacherContractDsc

                'Tell the Display DataGrid which record to show.
                Dim LKpos As Integer = LKbm.Position
                LKbm.Position += 1
                LKbm.Position -= 1
                LKbm.Position = LKpos

            End If

            Using proxy As New TeacherContract(Common.ConnectionKey)
                proxy.UpdateTeacherContract(UpdateContext, tblTeacherContract)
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
        txtTeacherContractDsc.Text = tblTeacherContract.TeacherContractDsc

        'Turn off the Modified flag.
        Modified = False
    End Sub
    Public Overrides Sub UpdateData()
        'Assign Teacher Contract properties.
        tblTeacherContract.TeacherContractDsc = txtTeacherContractDsc.Text
    End Sub
    Private Sub frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' -- Set the Form caption, delete button & status bar
        Me.InitialiseFunction()
    End Sub
End Class
