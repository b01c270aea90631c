<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmContactActivityManager
    Inherits Tortenix.CoreV4.frmReadOnlyBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim UltraTreeNode1 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmContactActivityManager))
        Dim UltraTreeNode2 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode()
        Dim UltraTreeNode3 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode()
        Dim UltraTreeNode4 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode()
        Dim UltraTreeNode5 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode()
        Dim UltraTreeNode6 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode()
        Dim UltraTreeNode7 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode()
        Dim UltraTreeNode8 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode()
        Dim UltraTreeNode9 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode()
        Dim UltraTreeNode10 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode()
        Dim UltraTreeNode11 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode()
        Dim UltraTreeNode12 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode()
        Dim UltraTreeNode13 As Infragistics.Win.UltraWinTree.UltraTreeNode = New Infragistics.Win.UltraWinTree.UltraTreeNode()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.tvOptions = New Infragistics.Win.UltraWinTree.UltraTree()
        Me.TortenixContactActivity = New Tortenix.Dashboard.TortenixContactActivity()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.tvOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.TortenixContactActivity)
        Me.frmBase_Fill_Panel.Controls.Add(Me.SplitContainer2)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(1043, 467)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Left
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.tvOptions)
        Me.InboxControlStyler1.SetStyleSettings(Me.SplitContainer2.Panel1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'SplitContainer2.Panel2
        '
        Me.InboxControlStyler1.SetStyleSettings(Me.SplitContainer2.Panel2, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.SplitContainer2.Size = New System.Drawing.Size(141, 467)
        Me.SplitContainer2.SplitterDistance = 324
        Me.InboxControlStyler1.SetStyleSettings(Me.SplitContainer2, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.SplitContainer2.TabIndex = 0
        '
        'tvOptions
        '
        Me.tvOptions.DisplayStyle = Infragistics.Win.UltraWinTree.UltraTreeDisplayStyle.WindowsVista
        Me.tvOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvOptions.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.tvOptions.Location = New System.Drawing.Point(0, 0)
        Me.tvOptions.Name = "tvOptions"
        Me.tvOptions.NodeConnectorColor = System.Drawing.SystemColors.ControlDark
        UltraTreeNode1.Key = "Mail"
        UltraTreeNode1.LeftImages.Add(resources.GetObject("UltraTreeNode1.LeftImages"))
        UltraTreeNode2.Key = "MailSentItems"
        UltraTreeNode2.Text = "Sent Items"
        UltraTreeNode1.Nodes.AddRange(New Infragistics.Win.UltraWinTree.UltraTreeNode() {UltraTreeNode2})
        UltraTreeNode1.Text = "Mail"
        UltraTreeNode3.Key = "SMS"
        UltraTreeNode3.LeftImages.Add(resources.GetObject("UltraTreeNode3.LeftImages"))
        UltraTreeNode4.Key = "SMSSentItems"
        UltraTreeNode4.Text = "Sent Items"
        UltraTreeNode3.Nodes.AddRange(New Infragistics.Win.UltraWinTree.UltraTreeNode() {UltraTreeNode4})
        UltraTreeNode3.Text = "SMS"
        UltraTreeNode5.Key = "Phone"
        UltraTreeNode5.LeftImages.Add(resources.GetObject("UltraTreeNode5.LeftImages"))
        UltraTreeNode6.Key = "CallsMade"
        UltraTreeNode6.Text = "Calls Made"
        UltraTreeNode7.Key = "CallsReceived"
        UltraTreeNode7.Text = "Calls Received"
        UltraTreeNode5.Nodes.AddRange(New Infragistics.Win.UltraWinTree.UltraTreeNode() {UltraTreeNode6, UltraTreeNode7})
        UltraTreeNode5.Text = "Phone"
        UltraTreeNode8.Key = "Letters"
        UltraTreeNode8.LeftImages.Add(resources.GetObject("UltraTreeNode8.LeftImages"))
        UltraTreeNode9.Key = "LettersSent"
        UltraTreeNode9.Text = "Sent"
        UltraTreeNode10.Key = "LettersReceived"
        UltraTreeNode10.Text = "Received"
        UltraTreeNode8.Nodes.AddRange(New Infragistics.Win.UltraWinTree.UltraTreeNode() {UltraTreeNode9, UltraTreeNode10})
        UltraTreeNode8.Text = "Letters"
        UltraTreeNode11.Key = "Tasks"
        UltraTreeNode11.LeftImages.Add(resources.GetObject("UltraTreeNode11.LeftImages"))
        UltraTreeNode12.Key = "TasksToDo"
        UltraTreeNode12.Text = "ToDo"
        UltraTreeNode13.Key = "TasksCompleted"
        UltraTreeNode13.Text = "Completed"
        UltraTreeNode11.Nodes.AddRange(New Infragistics.Win.UltraWinTree.UltraTreeNode() {UltraTreeNode12, UltraTreeNode13})
        UltraTreeNode11.Text = "Tasks"
        Me.tvOptions.Nodes.AddRange(New Infragistics.Win.UltraWinTree.UltraTreeNode() {UltraTreeNode1, UltraTreeNode3, UltraTreeNode5, UltraTreeNode8, UltraTreeNode11})
        Me.tvOptions.Size = New System.Drawing.Size(141, 324)
        Me.tvOptions.TabIndex = 0
        '
        'TortenixContactActivity
        '
        Me.TortenixContactActivity.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixContactActivity.Location = New System.Drawing.Point(141, 0)
        Me.TortenixContactActivity.Name = "TortenixContactActivity"
        Me.TortenixContactActivity.Size = New System.Drawing.Size(902, 467)
        Me.TortenixContactActivity.TabIndex = 1
        '
        'frmContactActivityManager
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(1043, 658)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmContactActivityManager"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Send Email"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        CType(Me.tvOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer

    Friend WithEvents TortenixContactActivity As Tortenix.Dashboard.TortenixContactActivity
    Friend WithEvents tvOptions As Infragistics.Win.UltraWinTree.UltraTree
End Class
