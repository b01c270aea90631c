Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4

''' <summary>
''' Record card for assets: the assets and the VAT code each is charged at.
''' </summary>
Public Class frmAsset

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "Asset"
    End Sub

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Fill the lookups.
        ComboLookup.LookupVatCode(cbxVATCode)

        'Define the communication and extract menu items associated with this record card.
        DefineCommunicationAndExtractMenuItems("{AssetDsc}", "Assets", Common.PluginDefinition.GetCommunicationInfo("tblAsset"))

        'Wire up Modified event handler
        AddHandler txtAssetDsc.TextChanged, AddressOf FormDataChanged
        AddHandler cbxVATCode.ValueChanged, AddressOf FormDataChanged

        'Set the active control of this form
        Me.ActiveControl = txtAssetDsc

    End Sub
#End Region

#Region "Local Variables"
    Dim tblAsset As tblAsset
#End Region

    ''' <summary>
    ''' An empty ID gives a blank new asset; otherwise it is loaded and the lookup is
    ''' synced to it. Returns its ID, or Guid.Empty if loading fails.
    ''' </summary>
    Public Overrides Function Populate(ByVal DisplayType As formDisplayType, ByVal ID As Guid) As Guid

        'Set focus to the first Form element.
        txtAssetDsc.Focus()

        'Get the display type.
        CurDisplayType = DisplayType

        If ID = Guid.Empty Then

            'No ID value - create a blank asset.
            tblAsset = New tblAsset
            Exists = False
        Else
            Try
                'Sync ID with Lookup View and BindingMgr
                SyncLookupView(ID)

                Using proxy As New Asset(Common.ConnectionKey)
                    tblAsset = proxy.GetAsset(ID)
                End Using

                Exists = True

            Catch ex As Exception
                ShowErrorMessage(ex.Message, "Asset")
                'Return an empty ID when an invalid ID is referenced.
                Exit Function
            End Try
        End If

        If tblAsset Is Nothing Then
            tblAsset = New tblAsset
            Me.Exists = False
        End If

        ID = tblAsset.Asset

        Me.RecordCardDTO = tblAsset

        DisplayData()

        Return ID
    End Function
    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As EventArgs)
        Modified = True
    End Sub
    Public Overrides Function ValidateData() As String

        Using proxy As New Asset(Common.ConnectionKey)
            Return proxy.ValidateAsset(tblAsset)
        End Using

    End Function

    Public Overrides Function UpdateOK() As Boolean

        Try
            If CurDisplayType = formDisplayType.Searching AndAlso Not (tblAsset.ChangeTracker.State = ObjectState.Deleted) Then

                'Put the record into the lookup list, so the list shows it at once.
                Dim tmpLookup As dtoAssetLookup

                If Exists Then
                    tmpLookup = DirectCast(LKbm.Current, dtoAssetLookup)
                Else
                    tmpLookup = New dtoAssetLookup
                    LKView.Add(tmpLookup)
                End If

                tmpLookup.ID = tblAsset.Asset
                tmpLookup.AssetDsc = tblAsset.AssetDsc

                'Tell the Display DataGrid which record to show.
                Dim LKpos As Integer = LKbm.Position
                LKbm.Position += 1
                LKbm.Position -= 1
                LKbm.Position = LKpos

            End If

            Using proxy As New Asset(Common.ConnectionKey)
                proxy.UpdateAsset(UpdateContext, tblAsset)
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
        txtAssetDsc.Text = tblAsset.AssetDsc
        cbxVATCode.Value = tblAsset.VATCode

        'Turn off the Modified flag.
        Modified = False
    End Sub
    Public Overrides Sub UpdateData()
        'Assign Asset properties.
        tblAsset.AssetDsc = txtAssetDsc.Text
        If TypeOf cbxVATCode.Value Is Guid Then tblAsset.VATCode = DirectCast(cbxVATCode.Value, Guid)
    End Sub
    Private Sub frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' -- Set the Form caption, delete button & status bar
        Me.InitialiseFunction()
    End Sub
End Class
