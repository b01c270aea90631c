' Runs the database maintenance screen: on load it sets the icon and logo, hides the progress
' panel and, on machines without the required name prefix, removes the configure tool and its
' panel. Ribbon clicks close the form, open the database update form or switch to the compress
' tab. The compress button starts a plugin process and hands it two callbacks, which write
' progress and then completion text into one label.
Imports Tortenix.CoreV4

Public Class frmDatabaseMaintenance
    Inherits frmBase

#Region " Variables"

    ''' <summary>
    ''' Signatures match PluginProgressCallBack and PluginProcessCompleteCallBack, so each handler
    ''' can be wrapped in one of these types.
    ''' </summary>
    Public Delegate Sub dPluginProgressCallBack(ByVal msg As String)
    Public Delegate Sub dPluginProcessCompleteCallBack(ByVal ProcessDsc As String, ByVal Success As Boolean, ByVal ex As Exception)

#End Region

#Region " Methods"

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "ManageDatabase"
    End Sub

#End Region

#Region " Constructors"

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

    Private Sub frmDatabaseMaintenance_Load(sender As Object, e As EventArgs) Handles Me.Load

        Me.Icon = StyleManager.Icon()
        Me.tbManager.Ribbon.ApplicationMenuButtonImage = StyleManager.LogoMenu()

        Me.StatusBar.Panels("Progress").Visible = False
        Me.tabControl.Tabs(0).Selected = True

        'Only the vendor's own machines may reconfigure the database
        If Mid(My.Computer.Name.ToLower, 1, 8) <> "tortenix" Then

            ' Mid takes the first eight characters of the lowercased name, so a shorter name never
            ' matches and also loses the tool.
            Me.tbManager.Ribbon.Tabs(0).Groups("File").Tools.Remove(Me.tbManager.Tools("ConfigureDatabase"))
            Me.pnlTortenix.Visible = False

        End If

    End Sub

    Private Sub tbManage_ToolClick(ByVal sender As Object, _
                                   ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) _
    Handles tbManager.ToolClick

        Select Case e.Tool.Key
            Case "Exit"
                Me.Close()
            Case "ConfigureDatabase"
                Me.tabControl.Tabs(0).Selected = True
                Dim dbForm As New frmDatabaseUpdate()
                ' Tab 0 is selected first, so the compress tab is not left showing while the
                ' update form is open.
                dbForm.Display(Common.DatabaseUpdateOptions.Indexes)
            Case "CompressPictures"
                Me.tabControl.Tabs(1).Selected = True
        End Select

    End Sub

    Private Sub btnCompressPictures_Click(sender As Object, e As EventArgs) Handles btnCompressPictures.Click

        Common.PluginDefinition.RunProcess("CompressPictures", New dPluginProgressCallBack(AddressOf PluginProgressCallBack), New dPluginProcessCompleteCallBack(AddressOf PluginProcessCompleteCallBack))

    End Sub

    Public Sub PluginProgressCallBack(ByVal msg As String)

        lblCompressPicturesProgress.Text = msg

    End Sub

    Public Sub PluginProcessCompleteCallBack(ByVal ProcessDsc As String, ByVal Success As Boolean, ByVal ex As Exception)

        ' The completion text replaces the last progress message in the same label.
        lblCompressPicturesProgress.Text = ProcessDsc

    End Sub

End Class
