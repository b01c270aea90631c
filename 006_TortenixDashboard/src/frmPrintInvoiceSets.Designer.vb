<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintInvoiceSets
    Inherits Tortenix.Dashboard.frmPrintBase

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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.lvSelectedInvoiceSets = New Infragistics.Win.UltraWinListView.UltraListView()
        Me.lvAvailableInvoiceSets = New Infragistics.Win.UltraWinListView.UltraListView()
        Me.btnInvoiceSetsRemoveAll = New Infragistics.Win.Misc.UltraButton()
        Me.btnInvoiceSetsRemove = New Infragistics.Win.Misc.UltraButton()
        Me.btnInvoiceSetsAddAll = New Infragistics.Win.Misc.UltraButton()
        Me.btnInvoiceSetsAdd = New Infragistics.Win.Misc.UltraButton()
        Me.lblAvailable = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lvSelectedInvoiceSets, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lvAvailableInvoiceSets, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.UltraLabel1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblAvailable)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lvSelectedInvoiceSets)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lvAvailableInvoiceSets)
        Me.frmBase_Fill_Panel.Controls.Add(Me.btnInvoiceSetsRemoveAll)
        Me.frmBase_Fill_Panel.Controls.Add(Me.btnInvoiceSetsRemove)
        Me.frmBase_Fill_Panel.Controls.Add(Me.btnInvoiceSetsAddAll)
        Me.frmBase_Fill_Panel.Controls.Add(Me.btnInvoiceSetsAdd)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(673, 285)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'lvSelectedInvoiceSets
        '
        Me.lvSelectedInvoiceSets.Location = New System.Drawing.Point(361, 67)
        Me.lvSelectedInvoiceSets.MainColumn.DataType = GetType(String)
        Me.lvSelectedInvoiceSets.MainColumn.VisiblePositionInDetailsView = 0
        Me.lvSelectedInvoiceSets.MainColumn.Width = 278
        Me.lvSelectedInvoiceSets.Name = "lvSelectedInvoiceSets"
        Me.lvSelectedInvoiceSets.Size = New System.Drawing.Size(280, 190)
        Me.lvSelectedInvoiceSets.TabIndex = 62
        Me.lvSelectedInvoiceSets.View = Infragistics.Win.UltraWinListView.UltraListViewStyle.Details
        '
        'lvAvailableInvoiceSets
        '
        Me.lvAvailableInvoiceSets.Location = New System.Drawing.Point(29, 67)
        Me.lvAvailableInvoiceSets.MainColumn.DataType = GetType(String)
        Me.lvAvailableInvoiceSets.MainColumn.VisiblePositionInDetailsView = 0
        Me.lvAvailableInvoiceSets.MainColumn.Width = 278
        Me.lvAvailableInvoiceSets.Name = "lvAvailableInvoiceSets"
        Me.lvAvailableInvoiceSets.Size = New System.Drawing.Size(280, 190)
        Me.lvAvailableInvoiceSets.TabIndex = 60
        Me.lvAvailableInvoiceSets.View = Infragistics.Win.UltraWinListView.UltraListViewStyle.Details
        '
        'btnInvoiceSetsRemoveAll
        '
        Me.btnInvoiceSetsRemoveAll.Location = New System.Drawing.Point(315, 217)
        Me.btnInvoiceSetsRemoveAll.Name = "btnInvoiceSetsRemoveAll"
        Me.btnInvoiceSetsRemoveAll.Size = New System.Drawing.Size(40, 23)
        Me.btnInvoiceSetsRemoveAll.TabIndex = 65
        Me.btnInvoiceSetsRemoveAll.Text = "<<"
        '
        'btnInvoiceSetsRemove
        '
        Me.btnInvoiceSetsRemove.Location = New System.Drawing.Point(315, 175)
        Me.btnInvoiceSetsRemove.Name = "btnInvoiceSetsRemove"
        Me.btnInvoiceSetsRemove.Size = New System.Drawing.Size(40, 23)
        Me.btnInvoiceSetsRemove.TabIndex = 64
        Me.btnInvoiceSetsRemove.Text = "<"
        '
        'btnInvoiceSetsAddAll
        '
        Me.btnInvoiceSetsAddAll.Location = New System.Drawing.Point(315, 134)
        Me.btnInvoiceSetsAddAll.Name = "btnInvoiceSetsAddAll"
        Me.btnInvoiceSetsAddAll.Size = New System.Drawing.Size(40, 23)
        Me.btnInvoiceSetsAddAll.TabIndex = 63
        Me.btnInvoiceSetsAddAll.Text = ">>"
        '
        'btnInvoiceSetsAdd
        '
        Me.btnInvoiceSetsAdd.Location = New System.Drawing.Point(315, 92)
        Me.btnInvoiceSetsAdd.Name = "btnInvoiceSetsAdd"
        Me.btnInvoiceSetsAdd.Size = New System.Drawing.Size(40, 23)
        Me.btnInvoiceSetsAdd.TabIndex = 61
        Me.btnInvoiceSetsAdd.Text = ">"
        '
        'lblAvailable
        '
        Appearance1.TextHAlignAsString = "Center"
        Appearance1.TextVAlignAsString = "Bottom"
        Me.lblAvailable.Appearance = Appearance1
        Me.lblAvailable.Location = New System.Drawing.Point(105, 38)
        Me.lblAvailable.Name = "lblAvailable"
        Me.lblAvailable.Size = New System.Drawing.Size(124, 23)
        Me.lblAvailable.TabIndex = 66
        Me.lblAvailable.Text = "Available Invoice Sets"
        '
        'UltraLabel1
        '
        Appearance2.TextHAlignAsString = "Center"
        Appearance2.TextVAlignAsString = "Bottom"
        Me.UltraLabel1.Appearance = Appearance2
        Me.UltraLabel1.Location = New System.Drawing.Point(437, 38)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(119, 23)
        Me.UltraLabel1.TabIndex = 67
        Me.UltraLabel1.Text = "Invoice Sets to Print"
        '
        'frmPrintInvoiceSets
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(689, 465)
        Me.Name = "frmPrintInvoiceSets"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Print Invoice Sets"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lvSelectedInvoiceSets, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lvAvailableInvoiceSets, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lvSelectedInvoiceSets As Infragistics.Win.UltraWinListView.UltraListView
    Friend WithEvents lvAvailableInvoiceSets As Infragistics.Win.UltraWinListView.UltraListView
    Friend WithEvents btnInvoiceSetsRemoveAll As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnInvoiceSetsRemove As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnInvoiceSetsAddAll As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnInvoiceSetsAdd As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblAvailable As Infragistics.Win.Misc.UltraLabel
End Class
