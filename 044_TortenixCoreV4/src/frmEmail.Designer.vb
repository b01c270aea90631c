<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEmail
    Inherits frmBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents wbBrowser As System.Windows.Forms.WebBrowser
    Friend WithEvents lblSubject As Infragistics.Win.Misc.UltraLabel

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("", -1)
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Send")
        Dim ButtonTool29 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Spelling")
        Dim ButtonTool30 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Close")
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEmail))
        Dim NewTab As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Message")
        Dim NewGroup As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Mail")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Send")
        Dim NewGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("MailForward")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Forward")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PrintEmail")
        Dim NewGroup2 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Attachments")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddClipboard")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddAttachment")
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeleteAttachment")
        Dim NewTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Options")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("View")
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FromEmail")
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BCCMail")
        Dim NewTab2 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Format")
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DisplayHelp")
        Dim ButtonTool69 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Send")
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool70 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Spelling")
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool71 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Close")
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim StateButtonTool23 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Html", "")
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim StateButtonTool24 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("RichText", "")
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool72 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PlainText")
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DisplayHelp")
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool73 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddAttachment")
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool74 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddClipboard")
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool75 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DeleteAttachment")
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool79 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FromEmail")
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool80 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BCCMail")
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool83 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Forward")
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool84 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PrintEmail")
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraStatusPanel1 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim UltraStatusPanel2 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.TortenixHTMLEditor = New Tortenix.CoreV4.TortenixHTML()
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.dgList = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.lvAttachments = New Infragistics.Win.UltraWinListView.UltraListView()
        Me.lblSubject = New Infragistics.Win.Misc.UltraLabel()
        Me.frmBase_Fill_Panel = New System.Windows.Forms.Panel()
        Me.btnSend = New Infragistics.Win.Misc.UltraButton()
        Me.btnBcc = New Infragistics.Win.Misc.UltraButton()
        Me.btnCc = New Infragistics.Win.Misc.UltraButton()
        Me.btnTo = New Infragistics.Win.Misc.UltraButton()
        Me.txtBCCMail = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.tcPlainText = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.txtFromEmail = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblFromEmail = New Infragistics.Win.Misc.UltraLabel()
        Me.txtToEmail = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtCCMail = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtSubject = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me._frmBase_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.tbManager = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmBase_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmBase_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmBase_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.StatusBar = New Infragistics.Win.UltraWinStatusBar.UltraStatusBar()
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl3.SuspendLayout()
        Me.UltraTabPageControl4.SuspendLayout()
        CType(Me.dgList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl5.SuspendLayout()
        CType(Me.lvAttachments, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.txtBCCMail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tcPlainText, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcPlainText.SuspendLayout()
        CType(Me.txtFromEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtToEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCCMail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSubject, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.TortenixHTMLEditor)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(1008, 278)
        '
        'TortenixHTMLEditor
        '
        Me.TortenixHTMLEditor.BodyBackgroundColor = System.Drawing.Color.White
        Me.TortenixHTMLEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixHTMLEditor.EditorBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TortenixHTMLEditor.EditorForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TortenixHTMLEditor.FontName = Nothing
        Me.TortenixHTMLEditor.Html = "<HTML></HTML>" & Global.Microsoft.VisualBasic.ChrW(0)
        Me.TortenixHTMLEditor.HTMLFileLocation = ""
        Me.TortenixHTMLEditor.Location = New System.Drawing.Point(0, 0)
        Me.TortenixHTMLEditor.Name = "TortenixHTMLEditor"
        Me.TortenixHTMLEditor.ProcessInlineImages = Tortenix.CoreV4.ProcessInlineImages.None
        Me.TortenixHTMLEditor.ShowFieldOptions = False
        Me.TortenixHTMLEditor.ShowTextLibrary = False
        Me.TortenixHTMLEditor.Size = New System.Drawing.Size(1008, 278)
        Me.TortenixHTMLEditor.TabIndex = 0
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.dgList)
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(1008, 278)
        '
        'dgList
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgList.DisplayLayout.Appearance = Appearance1
        Me.dgList.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        UltraGridBand1.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.dgList.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.dgList.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgList.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance8.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance8.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance8.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance8.BorderColor = System.Drawing.SystemColors.Window
        Me.dgList.DisplayLayout.GroupByBox.Appearance = Appearance8
        Appearance11.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgList.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance11
        Me.dgList.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance14.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance14.BackColor2 = System.Drawing.SystemColors.Control
        Appearance14.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance14.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgList.DisplayLayout.GroupByBox.PromptAppearance = Appearance14
        Me.dgList.DisplayLayout.MaxColScrollRegions = 1
        Me.dgList.DisplayLayout.MaxRowScrollRegions = 1
        Me.dgList.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.dgList.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgList.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance15.BackColor = System.Drawing.SystemColors.Window
        Me.dgList.DisplayLayout.Override.CardAreaAppearance = Appearance15
        Appearance3.BorderColor = System.Drawing.Color.Silver
        Appearance3.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgList.DisplayLayout.Override.CellAppearance = Appearance3
        Me.dgList.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Edit
        Me.dgList.DisplayLayout.Override.CellPadding = 0
        Appearance4.BackColor = System.Drawing.SystemColors.Control
        Appearance4.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance4.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.BorderColor = System.Drawing.SystemColors.Window
        Me.dgList.DisplayLayout.Override.GroupByRowAppearance = Appearance4
        Appearance12.TextHAlignAsString = "Left"
        Me.dgList.DisplayLayout.Override.HeaderAppearance = Appearance12
        Me.dgList.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgList.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance2.BackColor = System.Drawing.SystemColors.Window
        Appearance2.BorderColor = System.Drawing.Color.Silver
        Me.dgList.DisplayLayout.Override.RowAppearance = Appearance2
        Appearance9.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgList.DisplayLayout.Override.TemplateAddRowAppearance = Appearance9
        Me.dgList.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgList.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.dgList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgList.Location = New System.Drawing.Point(0, 0)
        Me.dgList.Name = "dgList"
        Me.dgList.Size = New System.Drawing.Size(1008, 278)
        Me.dgList.TabIndex = 0
        Me.dgList.Text = "UltraGrid1"
        '
        'UltraTabPageControl5
        '
        Me.UltraTabPageControl5.Controls.Add(Me.lvAttachments)
        Me.UltraTabPageControl5.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl5.Name = "UltraTabPageControl5"
        Me.UltraTabPageControl5.Size = New System.Drawing.Size(1008, 278)
        '
        'lvAttachments
        '
        Me.lvAttachments.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvAttachments.ItemSettings.AllowEdit = Infragistics.Win.DefaultableBoolean.[True]
        Me.lvAttachments.Location = New System.Drawing.Point(0, 0)
        Me.lvAttachments.Name = "lvAttachments"
        Me.lvAttachments.Size = New System.Drawing.Size(1008, 278)
        Me.lvAttachments.TabIndex = 0
        Me.lvAttachments.Text = "UltraListView1"
        '
        'lblSubject
        '
        Appearance13.TextHAlignAsString = "Right"
        Appearance13.TextVAlignAsString = "Middle"
        Me.lblSubject.Appearance = Appearance13
        Me.lblSubject.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblSubject.Location = New System.Drawing.Point(77, 122)
        Me.lblSubject.Name = "lblSubject"
        Me.lblSubject.Size = New System.Drawing.Size(48, 21)
        Me.lblSubject.TabIndex = 29
        Me.lblSubject.Text = "Subject:"
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.BackColor = System.Drawing.Color.Transparent
        Me.frmBase_Fill_Panel.Controls.Add(Me.btnSend)
        Me.frmBase_Fill_Panel.Controls.Add(Me.btnBcc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.btnCc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.btnTo)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtBCCMail)
        Me.frmBase_Fill_Panel.Controls.Add(Me.tcPlainText)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtFromEmail)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblFromEmail)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtToEmail)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtCCMail)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtSubject)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblSubject)
        Me.frmBase_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmBase_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 162)
        Me.frmBase_Fill_Panel.Name = "frmBase_Fill_Panel"
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(1028, 469)
        InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.frmBase_Fill_Panel.TabIndex = 0
        '
        'btnSend
        '
        Appearance5.BackColor = System.Drawing.Color.Transparent
        Appearance5.BackColorAlpha = Infragistics.Win.Alpha.Transparent
        Appearance5.Image = My.Resources.Email32
        Appearance5.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance5.ImageVAlign = Infragistics.Win.VAlign.Bottom
        Me.btnSend.Appearance = Appearance5
        Me.btnSend.Location = New System.Drawing.Point(8, 17)
        Me.btnSend.Name = "btnSend"
        Me.btnSend.Padding = New System.Drawing.Size(0, 12)
        Me.btnSend.Size = New System.Drawing.Size(46, 73)
        Me.btnSend.TabIndex = 43
        Me.btnSend.Text = "Send"
        Me.btnSend.UseAppStyling = False
        Me.btnSend.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnBcc
        '
        Appearance6.BackColor = System.Drawing.Color.Transparent
        Appearance6.BackColorAlpha = Infragistics.Win.Alpha.Transparent
        Appearance6.TextHAlignAsString = "Right"
        Me.btnBcc.Appearance = Appearance6
        Me.btnBcc.Location = New System.Drawing.Point(61, 95)
        Me.btnBcc.Name = "btnBcc"
        Me.btnBcc.Size = New System.Drawing.Size(64, 23)
        Me.btnBcc.TabIndex = 42
        Me.btnBcc.Text = "BCCMail:"
        Me.btnBcc.UseAppStyling = False
        Me.btnBcc.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnCc
        '
        Appearance7.BackColor = System.Drawing.Color.Transparent
        Appearance7.BackColorAlpha = Infragistics.Win.Alpha.Transparent
        Appearance7.TextHAlignAsString = "Right"
        Me.btnCc.Appearance = Appearance7
        Me.btnCc.Location = New System.Drawing.Point(61, 69)
        Me.btnCc.Name = "btnCc"
        Me.btnCc.Size = New System.Drawing.Size(64, 23)
        Me.btnCc.TabIndex = 41
        Me.btnCc.Text = "CCMail:"
        Me.btnCc.UseAppStyling = False
        Me.btnCc.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnTo
        '
        Appearance10.BackColor = System.Drawing.Color.Transparent
        Appearance10.BackColorAlpha = Infragistics.Win.Alpha.Transparent
        Appearance10.TextHAlignAsString = "Right"
        Me.btnTo.Appearance = Appearance10
        Me.btnTo.Location = New System.Drawing.Point(61, 43)
        Me.btnTo.Name = "btnTo"
        Me.btnTo.Size = New System.Drawing.Size(64, 23)
        Me.btnTo.TabIndex = 40
        Me.btnTo.Text = "To:"
        Me.btnTo.UseAppStyling = False
        Me.btnTo.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'txtBCCMail
        '
        Me.txtBCCMail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBCCMail.Location = New System.Drawing.Point(134, 95)
        Me.txtBCCMail.Name = "txtBCCMail"
        Me.txtBCCMail.Size = New System.Drawing.Size(885, 21)
        Me.txtBCCMail.TabIndex = 38
        '
        'tcPlainText
        '
        Me.tcPlainText.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tcPlainText.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tcPlainText.Controls.Add(Me.UltraTabPageControl3)
        Me.tcPlainText.Controls.Add(Me.UltraTabPageControl4)
        Me.tcPlainText.Controls.Add(Me.UltraTabPageControl5)
        Me.tcPlainText.Location = New System.Drawing.Point(7, 150)
        Me.tcPlainText.Name = "tcPlainText"
        Me.tcPlainText.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tcPlainText.Size = New System.Drawing.Size(1012, 304)
        Me.tcPlainText.TabIndex = 32
        UltraTab1.Key = "Content"
        UltraTab1.TabPage = Me.UltraTabPageControl3
        UltraTab1.Text = "Content"
        UltraTab2.Key = "List"
        UltraTab2.TabPage = Me.UltraTabPageControl4
        UltraTab2.Text = "Mail to List"
        UltraTab2.Visible = False
        UltraTab3.Key = "Attachments"
        UltraTab3.TabPage = Me.UltraTabPageControl5
        UltraTab3.Text = "Attachments"
        Me.tcPlainText.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(1008, 278)
        '
        'txtFromEmail
        '
        Me.txtFromEmail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFromEmail.Location = New System.Drawing.Point(134, 17)
        Me.txtFromEmail.Name = "txtFromEmail"
        Me.txtFromEmail.Size = New System.Drawing.Size(885, 21)
        Me.txtFromEmail.TabIndex = 1
        '
        'lblFromEmail
        '
        Appearance45.TextHAlignAsString = "Right"
        Appearance45.TextVAlignAsString = "Middle"
        Me.lblFromEmail.Appearance = Appearance45
        Me.lblFromEmail.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblFromEmail.Location = New System.Drawing.Point(77, 17)
        Me.lblFromEmail.Name = "lblFromEmail"
        Me.lblFromEmail.Size = New System.Drawing.Size(48, 20)
        Me.lblFromEmail.TabIndex = 37
        Me.lblFromEmail.Text = "From:"
        '
        'txtToEmail
        '
        Me.txtToEmail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtToEmail.Location = New System.Drawing.Point(134, 43)
        Me.txtToEmail.Name = "txtToEmail"
        Me.txtToEmail.Size = New System.Drawing.Size(885, 21)
        Me.txtToEmail.TabIndex = 2
        '
        'txtCCMail
        '
        Me.txtCCMail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCCMail.Location = New System.Drawing.Point(134, 69)
        Me.txtCCMail.Name = "txtCCMail"
        Me.txtCCMail.Size = New System.Drawing.Size(885, 21)
        Me.txtCCMail.TabIndex = 3
        '
        'txtSubject
        '
        Me.txtSubject.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSubject.Location = New System.Drawing.Point(134, 121)
        Me.txtSubject.Name = "txtSubject"
        Me.txtSubject.Size = New System.Drawing.Size(885, 21)
        Me.txtSubject.TabIndex = 4
        '
        '_frmBase_Toolbars_Dock_Area_Left
        '
        Me._frmBase_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmBase_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmBase_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 162)
        Me._frmBase_Toolbars_Dock_Area_Left.Name = "_frmBase_Toolbars_Dock_Area_Left"
        Me._frmBase_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 469)
        Me._frmBase_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbManager
        '
        'tbManager
        '
        Me.tbManager.DesignerFlags = 1
        Me.tbManager.DockWithinContainer = Me
        Me.tbManager.DockWithinContainerBaseType = GetType(frmBase)
        Me.tbManager.IsGlassSupported = False
        ButtonTool30.InstanceProps.IsFirstInGroup = True
        Me.tbManager.Ribbon.ApplicationMenu.ToolAreaLeft.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool29, ButtonTool30})
        Me.tbManager.Ribbon.ApplicationMenuButtonImage = CType(resources.GetObject("tbManager.Ribbon.ApplicationMenuButtonImage"), System.Drawing.Image)
        NewTab.Caption = "Message"
        NewGroup.Caption = "Mail"
        ButtonTool2.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        NewGroup.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool2})
        NewGroup1.Caption = "Mail"
        ButtonTool3.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool4.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        NewGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool3, ButtonTool4})
        NewGroup1.Visible = False
        NewGroup2.Caption = "Attachments"
        ButtonTool5.InstanceProps.IsFirstInGroup = True
        ButtonTool5.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool6.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool7.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        NewGroup2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool5, ButtonTool6, ButtonTool7})
        NewTab.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {NewGroup, NewGroup1, NewGroup2})
        NewTab1.Caption = "Options"
        RibbonGroup1.Caption = "View"
        ButtonTool8.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool9.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool8, ButtonTool9})
        NewTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1})
        NewTab2.Caption = "Format"
        Me.tbManager.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {NewTab, NewTab1, NewTab2})
        Me.tbManager.Ribbon.TabItemToolbar.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool11})
        Me.tbManager.Ribbon.Visible = True
        Me.tbManager.ShowFullMenusDelay = 500
        Appearance17.Image = CType(resources.GetObject("Appearance17.Image"), Object)
        ButtonTool69.SharedPropsInternal.AppearancesLarge.Appearance = Appearance17
        ButtonTool69.SharedPropsInternal.Caption = "Send"
        Appearance18.Image = CType(resources.GetObject("Appearance18.Image"), Object)
        ButtonTool70.SharedPropsInternal.AppearancesLarge.Appearance = Appearance18
        Appearance19.Image = CType(resources.GetObject("Appearance19.Image"), Object)
        ButtonTool70.SharedPropsInternal.AppearancesSmall.Appearance = Appearance19
        ButtonTool70.SharedPropsInternal.Caption = "Spelling"
        Appearance20.Image = CType(resources.GetObject("Appearance20.Image"), Object)
        ButtonTool71.SharedPropsInternal.AppearancesLarge.Appearance = Appearance20
        ButtonTool71.SharedPropsInternal.Caption = "Close"
        Appearance21.Image = CType(resources.GetObject("Appearance21.Image"), Object)
        StateButtonTool23.SharedPropsInternal.AppearancesLarge.Appearance = Appearance21
        Appearance22.Image = CType(resources.GetObject("Appearance22.Image"), Object)
        StateButtonTool23.SharedPropsInternal.AppearancesSmall.Appearance = Appearance22
        StateButtonTool23.SharedPropsInternal.Caption = "Html"
        Appearance23.Image = CType(resources.GetObject("Appearance23.Image"), Object)
        StateButtonTool24.SharedPropsInternal.AppearancesLarge.Appearance = Appearance23
        Appearance24.Image = CType(resources.GetObject("Appearance24.Image"), Object)
        StateButtonTool24.SharedPropsInternal.AppearancesSmall.Appearance = Appearance24
        StateButtonTool24.SharedPropsInternal.Caption = "Rich Text"
        Appearance25.Image = CType(resources.GetObject("Appearance25.Image"), Object)
        ButtonTool72.SharedPropsInternal.AppearancesLarge.Appearance = Appearance25
        Appearance26.Image = CType(resources.GetObject("Appearance26.Image"), Object)
        ButtonTool72.SharedPropsInternal.AppearancesSmall.Appearance = Appearance26
        ButtonTool72.SharedPropsInternal.Caption = "Plain Text"
        Appearance27.Image = CType(resources.GetObject("Appearance27.Image"), Object)
        ButtonTool12.SharedPropsInternal.AppearancesSmall.Appearance = Appearance27
        ButtonTool12.SharedPropsInternal.Caption = "DisplayHelp"
        Appearance28.Image = CType(resources.GetObject("Appearance28.Image"), Object)
        ButtonTool73.SharedPropsInternal.AppearancesLarge.Appearance = Appearance28
        ButtonTool73.SharedPropsInternal.Caption = "Add Attachment"
        Appearance29.Image = CType(resources.GetObject("Appearance29.Image"), Object)
        ButtonTool74.SharedPropsInternal.AppearancesLarge.Appearance = Appearance29
        ButtonTool74.SharedPropsInternal.Caption = "Add Clipboard"
        Appearance30.Image = CType(resources.GetObject("Appearance30.Image"), Object)
        ButtonTool75.SharedPropsInternal.AppearancesLarge.Appearance = Appearance30
        ButtonTool75.SharedPropsInternal.Caption = "Remove Attacthment"
        Appearance31.Image = My.Resources.MailCopy32
        ButtonTool79.SharedPropsInternal.AppearancesLarge.Appearance = Appearance31
        ButtonTool79.SharedPropsInternal.Caption = "From Email"
        Appearance32.Image = My.Resources.MailBlind32
        ButtonTool80.SharedPropsInternal.AppearancesLarge.Appearance = Appearance32
        ButtonTool80.SharedPropsInternal.Caption = "BCC Mail"
        Appearance33.Image = My.Resources.EmailForward32
        ButtonTool83.SharedPropsInternal.AppearancesLarge.Appearance = Appearance33
        ButtonTool83.SharedPropsInternal.Caption = "Forward"
        Appearance34.Image = My.Resources.Print32
        ButtonTool84.SharedPropsInternal.AppearancesLarge.Appearance = Appearance34
        ButtonTool84.SharedPropsInternal.Caption = "Print Email"
        Me.tbManager.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool69, ButtonTool70, ButtonTool71, StateButtonTool23, StateButtonTool24, ButtonTool72, ButtonTool12, ButtonTool73, ButtonTool74, ButtonTool75, ButtonTool79, ButtonTool80, ButtonTool83, ButtonTool84})
        '
        '_frmBase_Toolbars_Dock_Area_Right
        '
        Me._frmBase_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmBase_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmBase_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(1028, 162)
        Me._frmBase_Toolbars_Dock_Area_Right.Name = "_frmBase_Toolbars_Dock_Area_Right"
        Me._frmBase_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 469)
        Me._frmBase_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbManager
        '
        '_frmBase_Toolbars_Dock_Area_Top
        '
        Me._frmBase_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmBase_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmBase_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmBase_Toolbars_Dock_Area_Top.Name = "_frmBase_Toolbars_Dock_Area_Top"
        Me._frmBase_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(1028, 162)
        Me._frmBase_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbManager
        '
        '_frmBase_Toolbars_Dock_Area_Bottom
        '
        Me._frmBase_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmBase_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmBase_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 631)
        Me._frmBase_Toolbars_Dock_Area_Bottom.Name = "_frmBase_Toolbars_Dock_Area_Bottom"
        Me._frmBase_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(1028, 0)
        Me._frmBase_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbManager
        '
        'StatusBar
        '
        Me.StatusBar.Location = New System.Drawing.Point(0, 631)
        Me.StatusBar.Name = "StatusBar"
        UltraStatusPanel1.Text = "Progress"
        UltraStatusPanel2.Key = "Progress"
        UltraStatusPanel2.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Spring
        UltraStatusPanel2.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.Progress
        Me.StatusBar.Panels.AddRange(New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel() {UltraStatusPanel1, UltraStatusPanel2})
        Me.StatusBar.Size = New System.Drawing.Size(1028, 20)
        Me.StatusBar.TabIndex = 37
        '
        'OpenFileDialog
        '
        Me.OpenFileDialog.FileName = "OpenFileDialog1"
        '
        'frmEmail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(1028, 651)
        Me.Controls.Add(Me.frmBase_Fill_Panel)
        Me.Controls.Add(Me._frmBase_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmBase_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmBase_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me.StatusBar)
        Me.Controls.Add(Me._frmBase_Toolbars_Dock_Area_Top)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmEmail"
        InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Send Email"
        Me.Controls.SetChildIndex(Me._frmBase_Toolbars_Dock_Area_Top, 0)
        Me.Controls.SetChildIndex(Me.StatusBar, 0)
        Me.Controls.SetChildIndex(Me._frmBase_Toolbars_Dock_Area_Bottom, 0)
        Me.Controls.SetChildIndex(Me._frmBase_Toolbars_Dock_Area_Right, 0)
        Me.Controls.SetChildIndex(Me._frmBase_Toolbars_Dock_Area_Left, 0)
        Me.Controls.SetChildIndex(Me.frmBase_Fill_Panel, 0)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl3.ResumeLayout(False)
        Me.UltraTabPageControl4.ResumeLayout(False)
        CType(Me.dgList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl5.ResumeLayout(False)
        CType(Me.lvAttachments, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.txtBCCMail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tcPlainText, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcPlainText.ResumeLayout(False)
        CType(Me.txtFromEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtToEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCCMail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSubject, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tbManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents frmBase_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents _frmBase_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmBase_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmBase_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmBase_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents tcPlainText As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents txtToEmail As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtCCMail As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtSubject As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraTabPageControl4 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents dgList As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents txtFromEmail As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblFromEmail As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraTabPageControl5 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lvAttachments As Infragistics.Win.UltraWinListView.UltraListView
    Friend WithEvents StatusBar As Infragistics.Win.UltraWinStatusBar.UltraStatusBar
    Friend WithEvents txtBCCMail As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents TortenixHTMLEditor As Tortenix.CoreV4.TortenixHTML
    Friend WithEvents btnBcc As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnCc As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnTo As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnSend As Infragistics.Win.Misc.UltraButton
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
End Class
