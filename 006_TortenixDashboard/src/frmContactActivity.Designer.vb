<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmContactActivity
    Inherits Tortenix.CoreV4.frmBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
    Friend WithEvents btmOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents pbNoteType As System.Windows.Forms.PictureBox
    Friend WithEvents lblType As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents txtNotes As System.Windows.Forms.TextBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmContactActivity))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.txtPlain = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.rtbRich = New System.Windows.Forms.RichTextBox()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.txtHTML = New System.Windows.Forms.WebBrowser()
        Me.btmOK = New Infragistics.Win.Misc.UltraButton()
        Me.pbNoteType = New System.Windows.Forms.PictureBox()
        Me.lblType = New Infragistics.Win.Misc.UltraLabel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.txtNotes = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblSubject = New Infragistics.Win.Misc.UltraLabel()
        Me.tcCorrespondence = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.txtPlain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        Me.UltraTabPageControl3.SuspendLayout()
        CType(Me.pbNoteType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.tcCorrespondence, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcCorrespondence.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.txtPlain)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(670, 390)
        '
        'txtPlain
        '
        Me.txtPlain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtPlain.Location = New System.Drawing.Point(0, 0)
        Me.txtPlain.Multiline = True
        Me.txtPlain.Name = "txtPlain"
        Me.txtPlain.Size = New System.Drawing.Size(670, 390)
        Me.txtPlain.TabIndex = 0
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.rtbRich)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(670, 390)
        '
        'rtbRich
        '
        Me.rtbRich.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtbRich.Location = New System.Drawing.Point(0, 0)
        Me.rtbRich.Name = "rtbRich"
        Me.rtbRich.Size = New System.Drawing.Size(670, 390)
        Me.InboxControlStyler1.SetStyleSettings(Me.rtbRich, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rtbRich.TabIndex = 0
        Me.rtbRich.Text = ""
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.txtHTML)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(0, 0)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(670, 390)
        '
        'txtHTML
        '
        Me.txtHTML.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtHTML.Location = New System.Drawing.Point(0, 0)
        Me.txtHTML.MinimumSize = New System.Drawing.Size(20, 20)
        Me.txtHTML.Name = "txtHTML"
        Me.txtHTML.Size = New System.Drawing.Size(670, 390)
        Me.InboxControlStyler1.SetStyleSettings(Me.txtHTML, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.txtHTML.TabIndex = 0
        '
        'btmOK
        '
        Me.btmOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btmOK.Location = New System.Drawing.Point(574, 8)
        Me.btmOK.Name = "btmOK"
        Me.btmOK.Size = New System.Drawing.Size(80, 24)
        Me.btmOK.TabIndex = 4
        Me.btmOK.Text = "Close"
        '
        'pbNoteType
        '
        Me.pbNoteType.Image = CType(resources.GetObject("pbNoteType.Image"), System.Drawing.Image)
        Me.pbNoteType.Location = New System.Drawing.Point(14, 9)
        Me.pbNoteType.Name = "pbNoteType"
        Me.pbNoteType.Size = New System.Drawing.Size(32, 41)
        Me.InboxControlStyler1.SetStyleSettings(Me.pbNoteType, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pbNoteType.TabIndex = 1
        Me.pbNoteType.TabStop = False
        '
        'lblType
        '
        Appearance1.TextHAlignAsString = "Left"
        Appearance1.TextVAlignAsString = "Bottom"
        Me.lblType.Appearance = Appearance1
        Me.lblType.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblType.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblType.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lblType.Location = New System.Drawing.Point(52, 13)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(116, 24)
        Me.lblType.TabIndex = 0
        Me.lblType.Text = "Notes"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.btmOK)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 446)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(670, 40)
        Me.InboxControlStyler1.SetStyleSettings(Me.Panel2, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Panel2.TabIndex = 6
        '
        'txtNotes
        '
        Me.txtNotes.BackColor = System.Drawing.Color.White
        Me.txtNotes.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtNotes.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.txtNotes.Location = New System.Drawing.Point(0, 56)
        Me.txtNotes.Margin = New System.Windows.Forms.Padding(8)
        Me.txtNotes.Multiline = True
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.ReadOnly = True
        Me.txtNotes.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtNotes.Size = New System.Drawing.Size(670, 390)
        Me.InboxControlStyler1.SetStyleSettings(Me.txtNotes, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.txtNotes.TabIndex = 7
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.lblSubject)
        Me.Panel1.Controls.Add(Me.lblType)
        Me.Panel1.Controls.Add(Me.pbNoteType)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(670, 56)
        Me.InboxControlStyler1.SetStyleSettings(Me.Panel1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Panel1.TabIndex = 8
        '
        'lblSubject
        '
        Appearance8.TextHAlignAsString = "Left"
        Appearance8.TextVAlignAsString = "Bottom"
        Me.lblSubject.Appearance = Appearance8
        Me.lblSubject.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblSubject.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!)
        Me.lblSubject.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lblSubject.Location = New System.Drawing.Point(136, 13)
        Me.lblSubject.Name = "lblSubject"
        Me.lblSubject.Size = New System.Drawing.Size(516, 24)
        Me.lblSubject.TabIndex = 2
        Me.lblSubject.Text = "Subject"
        Me.lblSubject.Visible = False
        '
        'tcCorrespondence
        '
        Me.tcCorrespondence.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tcCorrespondence.Controls.Add(Me.UltraTabPageControl1)
        Me.tcCorrespondence.Controls.Add(Me.UltraTabPageControl2)
        Me.tcCorrespondence.Controls.Add(Me.UltraTabPageControl3)
        Me.tcCorrespondence.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcCorrespondence.Location = New System.Drawing.Point(0, 56)
        Me.tcCorrespondence.Name = "tcCorrespondence"
        Me.tcCorrespondence.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tcCorrespondence.Size = New System.Drawing.Size(670, 390)
        Me.tcCorrespondence.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.IE8Vista
        Me.tcCorrespondence.TabIndex = 9
        UltraTab1.Key = "PlainText"
        UltraTab1.TabPage = Me.UltraTabPageControl1
        UltraTab1.Text = "Plain Text"
        UltraTab2.Key = "RichText"
        UltraTab2.TabPage = Me.UltraTabPageControl2
        UltraTab2.Text = "Rich Text"
        UltraTab3.Key = "html"
        UltraTab3.TabPage = Me.UltraTabPageControl3
        UltraTab3.Text = "html"
        Me.tcCorrespondence.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(670, 390)
        '
        'frmContactActivity
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(670, 486)
        Me.Controls.Add(Me.tcCorrespondence)
        Me.Controls.Add(Me.txtNotes)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel2)
        Me.Name = "frmContactActivity"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Customer Contact Activity"
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl1.PerformLayout()
        CType(Me.txtPlain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.UltraTabPageControl3.ResumeLayout(False)
        CType(Me.pbNoteType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.tcCorrespondence, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcCorrespondence.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents tcCorrespondence As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents txtPlain As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents rtbRich As System.Windows.Forms.RichTextBox
    Friend WithEvents txtHTML As System.Windows.Forms.WebBrowser
    Friend WithEvents lblSubject As Infragistics.Win.Misc.UltraLabel
End Class
