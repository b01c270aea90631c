Imports Infragistics.Win.UltraWinSpellChecker

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TortenixHTML
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("HTML")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Print")
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Print")
        Dim RibbonGroup2 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Edit")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Cut")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Copy")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Paste")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Undo")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Redo")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveFormat")
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("InsertImage")
        Dim RibbonGroup3 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Text")
        Dim StateButtonTool1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Bold", "")
        Dim StateButtonTool2 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Underline", "")
        Dim StateButtonTool3 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Italic", "")
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FontColor")
        Dim ComboBoxTool1 As Infragistics.Win.UltraWinToolbars.ComboBoxTool = New Infragistics.Win.UltraWinToolbars.ComboBoxTool("Font")
        Dim ComboBoxTool2 As Infragistics.Win.UltraWinToolbars.ComboBoxTool = New Infragistics.Win.UltraWinToolbars.ComboBoxTool("FontSize")
        Dim StateButtonTool6 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("UnorderedList", "")
        Dim StateButtonTool7 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("OrderedList", "")
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("IncreaseIndent")
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DecreaseIndent")
        Dim ButtonTool26 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SpellCheck")
        Dim StateButtonTool4 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("AlignLeft", "")
        Dim StateButtonTool5 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("AlignRight", "")
        Dim StateButtonTool8 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("AlignCentre", "")
        Dim RibbonGroup4 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Library")
        Dim PopupMenuTool3 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("SelectText")
        Dim RibbonGroup7 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("PlainText")
        Dim ButtonTool2_1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Cut")
        Dim ButtonTool2_2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Copy")
        Dim ButtonTool2_3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Paste")
        Dim ButtonTool2_4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Undo")
        Dim ButtonTool2_5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Redo")
        Dim RibbonTab2 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Data")
        Dim RibbonGroup5 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("File")
        Dim ButtonTool27 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ImportHTML")
        Dim RibbonGroup6 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Fields")
        Dim PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("InsertDataField")
        Dim PopupMenuTool2 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("InsertSpecialField")
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("tbRTE")
        Dim ButtonTool11_1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Print")
        Dim ButtonTool2_1_1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Cut")
        Dim ButtonTool2_2_1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Copy")
        Dim ButtonTool2_3_1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Paste")
        Dim ButtonTool6_1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveFormat")
        Dim ButtonTool2_4_1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Undo")
        Dim ButtonTool2_5_1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Redo")
        Dim StateButtonTool1_1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Bold", "")
        Dim StateButtonTool2_1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Underline", "")
        Dim StateButtonTool3_1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Italic", "")
        Dim ButtonTool26_1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SpellCheck")
        Dim ButtonTool8_1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FontColor")
        Dim ComboBoxTool1_1 As Infragistics.Win.UltraWinToolbars.ComboBoxTool = New Infragistics.Win.UltraWinToolbars.ComboBoxTool("Font")
        Dim ButtonTool9_1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("IncreaseIndent")
        Dim ButtonTool10_1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DecreaseIndent")
        Dim StateButtonTool6_1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("UnorderedList", "")
        Dim ButtonTool2_7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Print")
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool22_1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Cut")
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool23_1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Copy")
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool24_1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Paste")
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool17_1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Undo")
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool12_1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Redo")
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool8_2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("FontColor")
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool9_2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("IncreaseIndent")
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool10_2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DecreaseIndent")
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool26_2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SpellCheck")
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim PopupMenuTool4 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("mnuPopup")
        Dim ButtonTool17_2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Undo")
        Dim ButtonTool23_2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Copy")
        Dim ButtonTool24_2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Paste")
        Dim ButtonTool22_2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Cut")
        Dim ButtonTool12_2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Redo")
        Dim ButtonTool9_3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("IncreaseIndent")
        Dim ButtonTool10_3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DecreaseIndent")
        Dim StateButtonTool1_2 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Bold", "")
        Dim StateButtonTool3_2 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Italic", "")
        Dim StateButtonTool2_2 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Underline", "")
        Dim PopupMenuTool3_1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("SelectText")
        Dim ButtonTool28 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Clear")
        Dim ButtonTool6_2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveFormat")
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool7_1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("InsertImage")
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim PopupMenuTool3_2 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("SelectText")
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool25_1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Justified")
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ComboBoxTool1_2 As Infragistics.Win.UltraWinToolbars.ComboBoxTool = New Infragistics.Win.UltraWinToolbars.ComboBoxTool("Font")
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueList1 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim ComboBoxTool2_1 As Infragistics.Win.UltraWinToolbars.ComboBoxTool = New Infragistics.Win.UltraWinToolbars.ComboBoxTool("FontSize")
        Dim ValueList2 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim ButtonTool27_1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ImportHTML")
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim PopupMenuTool1_1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("InsertDataField")
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim PopupMenuTool2_1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("InsertSpecialField")
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim StateButtonTool4_1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("AlignLeft", "")
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim StateButtonTool5_1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("AlignRight", "")
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim StateButtonTool8_1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("AlignCentre", "")
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim StateButtonTool1_3 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Bold", "")
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim StateButtonTool3_3 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Underline", "")
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim StateButtonTool2_3 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("Italic", "")
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim StateButtonTool6_2 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("UnorderedList", "")
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim StateButtonTool7_1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("OrderedList", "")
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.RichTextBox = New System.Windows.Forms.RichTextBox()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.txtSpellChecker = New System.Windows.Forms.TextBox()
        Me._TortenixRichTextEditor_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.tbManager = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._TortenixRichTextEditor_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._TortenixRichTextEditor_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._TortenixRichTextEditor_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.UltraSpellChecker1 = New Infragistics.Win.UltraWinSpellChecker.UltraSpellChecker(Me.components)
        Me.tcEditor = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.FontDialog1 = New System.Windows.Forms.FontDialog()
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.UltraTabPageControl1.SuspendLayout()
        Me.UltraTabPageControl2.SuspendLayout()
        Me.UltraTabPageControl3.SuspendLayout()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraSpellChecker1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tcEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcEditor.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.WebBrowser1)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(1, 1)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(1138, 387)
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebBrowser1.IsWebBrowserContextMenuEnabled = False
        Me.WebBrowser1.Location = New System.Drawing.Point(0, 0)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.ScriptErrorsSuppressed = True
        Me.WebBrowser1.Size = New System.Drawing.Size(1138, 387)
        Me.WebBrowser1.TabIndex = 0
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.RichTextBox)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(1138, 358)
        '
        'RichTextBox
        '
        Me.RichTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RichTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RichTextBox.Location = New System.Drawing.Point(0, 0)
        Me.RichTextBox.Name = "RichTextBox"
        Me.RichTextBox.Size = New System.Drawing.Size(1138, 358)
        Me.UltraSpellChecker1.SetSpellCheckerSettings(Me.RichTextBox, New Infragistics.Win.UltraWinSpellChecker.SpellCheckerSettings(True))
        Me.RichTextBox.TabIndex = 0
        Me.RichTextBox.Text = ""
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.txtSpellChecker)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(1138, 358)
        '
        'txtSpellChecker
        '
        Me.txtSpellChecker.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSpellChecker.Location = New System.Drawing.Point(0, 0)
        Me.txtSpellChecker.Multiline = True
        Me.txtSpellChecker.Name = "txtSpellChecker"
        Me.txtSpellChecker.Size = New System.Drawing.Size(1138, 358)
        Me.txtSpellChecker.TabIndex = 0
        '
        '_TortenixRichTextEditor_Toolbars_Dock_Area_Top
        '
        Me._TortenixRichTextEditor_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixRichTextEditor_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixRichTextEditor_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._TortenixRichTextEditor_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixRichTextEditor_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._TortenixRichTextEditor_Toolbars_Dock_Area_Top.Name = "_TortenixRichTextEditor_Toolbars_Dock_Area_Top"
        Me._TortenixRichTextEditor_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(1140, 188)
        Me._TortenixRichTextEditor_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbManager
        '
        'tbManager
        '
        Me.tbManager.DesignerFlags = 1
        Me.tbManager.DockWithinContainer = Me
        Me.tbManager.Office2007UICompatibility = False
        RibbonTab1.Caption = "HTML"
        RibbonGroup1.Caption = "Print"
        ButtonTool11.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool11.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool11})
        RibbonGroup2.Caption = "Edit"
        ButtonTool1.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool2.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool3.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool4.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Normal
        ButtonTool5.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Normal
        ButtonTool6.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Normal
        ButtonTool6.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Normal
        ButtonTool7.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2, ButtonTool3, ButtonTool4, ButtonTool5, ButtonTool6, ButtonTool7})
        RibbonGroup3.Caption = "Text"
        StateButtonTool1.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Normal
        StateButtonTool2.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Normal
        StateButtonTool3.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Normal
        ButtonTool8.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Normal
        ComboBoxTool1.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Normal
        StateButtonTool6.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Normal
        ButtonTool9.InstanceProps.IsFirstInGroup = True
        ButtonTool9.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Normal
        ButtonTool10.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Normal
        ButtonTool26.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup3.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {StateButtonTool1, StateButtonTool2, StateButtonTool3, ButtonTool8, ComboBoxTool1, ComboBoxTool2, StateButtonTool6, StateButtonTool7, ButtonTool9, ButtonTool10, ButtonTool26, StateButtonTool4, StateButtonTool5, StateButtonTool8})
        RibbonGroup4.Caption = "Library"
        PopupMenuTool3.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        PopupMenuTool3.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup4.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool3})
        RibbonGroup7.Caption = "Text"
        ButtonTool2_1.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool2_2.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool2_3.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup7.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool2_1, ButtonTool2_2, ButtonTool2_3, ButtonTool2_4, ButtonTool2_5})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1, RibbonGroup2, RibbonGroup3, RibbonGroup4, RibbonGroup7})
        RibbonTab2.Caption = "Data"
        RibbonGroup5.Caption = "File"
        ButtonTool27.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup5.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool27})
        RibbonGroup6.Caption = "Fields"
        PopupMenuTool1.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        PopupMenuTool2.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup6.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool1, PopupMenuTool2})
        RibbonTab2.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup5, RibbonGroup6})
        Me.tbManager.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1, RibbonTab2})
        Me.tbManager.Ribbon.Visible = True
        Me.tbManager.ShowFullMenusDelay = 500
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedRow = 0
        UltraToolbar1.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool11_1, ButtonTool2_1_1, ButtonTool2_2_1, ButtonTool2_3_1, ButtonTool6_1, ButtonTool2_4_1, ButtonTool2_5_1, StateButtonTool1_1, StateButtonTool2_1, StateButtonTool3_1, ButtonTool26_1, ButtonTool8_1, ComboBoxTool1_1, ButtonTool9_1, ButtonTool10_1, StateButtonTool6_1})
        UltraToolbar1.Text = "tbRTE"
        Me.tbManager.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1})
        Appearance20.Image = My.Resources.Resources.Print32
        ButtonTool2_7.SharedPropsInternal.AppearancesLarge.Appearance = Appearance20
        Appearance17.Image = My.Resources.Resources.Print
        ButtonTool2_7.SharedPropsInternal.AppearancesSmall.Appearance = Appearance17
        ButtonTool2_7.SharedPropsInternal.Caption = "Print"
        Appearance6.Image = My.Resources.Resources.Cut32
        ButtonTool22_1.SharedPropsInternal.AppearancesLarge.Appearance = Appearance6
        Appearance18.Image = My.Resources.Resources.Cut16
        ButtonTool22_1.SharedPropsInternal.AppearancesSmall.Appearance = Appearance18
        ButtonTool22_1.SharedPropsInternal.Caption = "Cut"
        ButtonTool22_1.SharedPropsInternal.PopularCommand = True
        Appearance7.Image = My.Resources.Resources.Copy32
        ButtonTool23_1.SharedPropsInternal.AppearancesLarge.Appearance = Appearance7
        Appearance8.Image = My.Resources.Resources.Copy16
        ButtonTool23_1.SharedPropsInternal.AppearancesSmall.Appearance = Appearance8
        ButtonTool23_1.SharedPropsInternal.Caption = "Copy"
        ButtonTool23_1.SharedPropsInternal.PopularCommand = True
        Appearance11.Image = My.Resources.Resources.Paste32
        ButtonTool24_1.SharedPropsInternal.AppearancesLarge.Appearance = Appearance11
        Appearance19.Image = My.Resources.Resources.Paste16
        ButtonTool24_1.SharedPropsInternal.AppearancesSmall.Appearance = Appearance19
        ButtonTool24_1.SharedPropsInternal.Caption = "Paste"
        ButtonTool24_1.SharedPropsInternal.PopularCommand = True
        Appearance22.Image = My.Resources.Resources.Undo32
        ButtonTool17_1.SharedPropsInternal.AppearancesLarge.Appearance = Appearance22
        Appearance23.Image = My.Resources.Resources.Undo161
        ButtonTool17_1.SharedPropsInternal.AppearancesSmall.Appearance = Appearance23
        ButtonTool17_1.SharedPropsInternal.Caption = "Undo"
        Appearance14.Image = My.Resources.Resources.Redo32
        ButtonTool12_1.SharedPropsInternal.AppearancesLarge.Appearance = Appearance14
        Appearance24.Image = My.Resources.Resources.Redo16
        ButtonTool12_1.SharedPropsInternal.AppearancesSmall.Appearance = Appearance24
        ButtonTool12_1.SharedPropsInternal.Caption = "Redo"
        Appearance1.Image = My.Resources.Resources.FontColour32
        ButtonTool8_2.SharedPropsInternal.AppearancesLarge.Appearance = Appearance1
        Appearance4.Image = My.Resources.Resources.FontColour16
        ButtonTool8_2.SharedPropsInternal.AppearancesSmall.Appearance = Appearance4
        ButtonTool8_2.SharedPropsInternal.Caption = "Font Color"
        Appearance3.Image = My.Resources.Resources.ShuffleForward32
        ButtonTool9_2.SharedPropsInternal.AppearancesSmall.Appearance = Appearance3
        ButtonTool9_2.SharedPropsInternal.Caption = "Increase Indent"
        Appearance2.Image = My.Resources.Resources.ShuffleBack32
        ButtonTool10_2.SharedPropsInternal.AppearancesLarge.Appearance = Appearance2
        Appearance9.Image = My.Resources.Resources.DecreaseIndent16
        ButtonTool10_2.SharedPropsInternal.AppearancesSmall.Appearance = Appearance9
        ButtonTool10_2.SharedPropsInternal.Caption = "Decrease Indent"
        Appearance12.Image = My.Resources.Resources.SpellCheck32
        ButtonTool26_2.SharedPropsInternal.AppearancesLarge.Appearance = Appearance12
        Appearance13.Image = My.Resources.Resources.SpellCheck16
        ButtonTool26_2.SharedPropsInternal.AppearancesSmall.Appearance = Appearance13
        ButtonTool26_2.SharedPropsInternal.Caption = "Spell Check"
        PopupMenuTool4.SharedPropsInternal.Caption = "mnuPopup"
        ButtonTool23_2.InstanceProps.IsFirstInGroup = True
        StateButtonTool1_2.InstanceProps.IsFirstInGroup = True
        PopupMenuTool3_1.InstanceProps.IsFirstInGroup = True
        PopupMenuTool4.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool17_2, ButtonTool23_2, ButtonTool24_2, ButtonTool22_2, ButtonTool12_2, ButtonTool9_3, ButtonTool10_3, StateButtonTool1_2, StateButtonTool3_2, StateButtonTool2_2, PopupMenuTool3_1})
        ButtonTool28.SharedPropsInternal.Caption = "Clear"
        Appearance10.Image = My.Resources.Resources.ClearFormatting32
        ButtonTool6_2.SharedPropsInternal.AppearancesLarge.Appearance = Appearance10
        Appearance15.Image = My.Resources.Resources.ClearFormatting16
        ButtonTool6_2.SharedPropsInternal.AppearancesSmall.Appearance = Appearance15
        ButtonTool6_2.SharedPropsInternal.Caption = "Remove Format"
        Appearance5.Image = My.Resources.Resources.ImageAdd32
        ButtonTool7_1.SharedPropsInternal.AppearancesLarge.Appearance = Appearance5
        Appearance16.Image = My.Resources.Resources.ImageAdd16
        ButtonTool7_1.SharedPropsInternal.AppearancesSmall.Appearance = Appearance16
        ButtonTool7_1.SharedPropsInternal.Caption = "Insert Image"
        PopupMenuTool3_2.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        PopupMenuTool3_2.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        Appearance26.Image = My.Resources.Resources.Pen
        PopupMenuTool3_2.SharedPropsInternal.AppearancesLarge.Appearance = Appearance26
        Appearance27.Image = My.Resources.Resources.Pen
        PopupMenuTool3_2.SharedPropsInternal.AppearancesSmall.Appearance = Appearance27
        PopupMenuTool3_2.SharedPropsInternal.Caption = "Select Text"
        Appearance25.Image = My.Resources.Resources.AlignJustify16
        ButtonTool25_1.SharedPropsInternal.AppearancesSmall.Appearance = Appearance25
        ButtonTool25_1.SharedPropsInternal.Caption = "Justified"
        Appearance28.Image = My.Resources.Resources.FontColour32
        ComboBoxTool1_2.SharedPropsInternal.AppearancesLarge.Appearance = Appearance28
        Appearance29.Image = My.Resources.Resources.FormatFont_16
        ComboBoxTool1_2.SharedPropsInternal.AppearancesSmall.Appearance = Appearance29
        ComboBoxTool1_2.SharedPropsInternal.Caption = "Font"
        ComboBoxTool1_2.ValueList = ValueList1
        ComboBoxTool2_1.SharedPropsInternal.Caption = "Font Size"
        ComboBoxTool2_1.ValueList = ValueList2
        Appearance31.Image = My.Resources.Resources.File
        ButtonTool27_1.SharedPropsInternal.AppearancesLarge.Appearance = Appearance31
        ButtonTool27_1.SharedPropsInternal.Caption = "Import HTML"
        Appearance32.Image = My.Resources.Resources.AllocateSlip32
        PopupMenuTool1_1.SharedPropsInternal.AppearancesLarge.Appearance = Appearance32
        PopupMenuTool1_1.SharedPropsInternal.Caption = "Insert Data Field"
        Appearance21.Image = My.Resources.Resources.UserFields32
        PopupMenuTool2_1.SharedPropsInternal.AppearancesLarge.Appearance = Appearance21
        PopupMenuTool2_1.SharedPropsInternal.Caption = "Insert Special Field"
        Appearance30.Image = My.Resources.Resources.AlignLeft16
        StateButtonTool4_1.SharedPropsInternal.AppearancesSmall.Appearance = Appearance30
        Appearance33.Image = My.Resources.Resources.AlignRight16
        StateButtonTool5_1.SharedPropsInternal.AppearancesSmall.Appearance = Appearance33
        Appearance34.Image = My.Resources.Resources.AlignCenter16
        StateButtonTool8_1.SharedPropsInternal.AppearancesSmall.Appearance = Appearance34
        Appearance35.Image = My.Resources.Resources.Bold32
        StateButtonTool1_3.SharedPropsInternal.AppearancesLarge.Appearance = Appearance35
        Appearance36.Image = My.Resources.Resources.Bold16
        StateButtonTool1_3.SharedPropsInternal.AppearancesSmall.Appearance = Appearance36
        StateButtonTool1_3.SharedPropsInternal.Caption = "Bold"
        Appearance37.Image = My.Resources.Resources.Underline32
        StateButtonTool3_3.SharedPropsInternal.AppearancesLarge.Appearance = Appearance37
        Appearance38.Image = My.Resources.Resources.Underline16
        StateButtonTool3_3.SharedPropsInternal.AppearancesSmall.Appearance = Appearance38
        StateButtonTool3_3.SharedPropsInternal.Caption = "Underline"
        Appearance39.Image = My.Resources.Resources.Italic32
        StateButtonTool2_3.SharedPropsInternal.AppearancesLarge.Appearance = Appearance39
        Appearance40.Image = My.Resources.Resources.Italic16
        StateButtonTool2_3.SharedPropsInternal.AppearancesSmall.Appearance = Appearance40
        StateButtonTool2_3.SharedPropsInternal.Caption = "Italic"
        Appearance41.Image = My.Resources.Resources.Bullets16
        StateButtonTool6_2.SharedPropsInternal.AppearancesSmall.Appearance = Appearance41
        StateButtonTool6_2.SharedPropsInternal.Caption = "Unordered List"
        Appearance42.Image = My.Resources.Resources.OrderedList161
        StateButtonTool7_1.SharedPropsInternal.AppearancesSmall.Appearance = Appearance42
        StateButtonTool7_1.SharedPropsInternal.Caption = "Ordered List"
        Me.tbManager.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool2_7, ButtonTool22_1, ButtonTool23_1, ButtonTool24_1, ButtonTool17_1, ButtonTool12_1, ButtonTool8_2, ButtonTool9_2, ButtonTool10_2, ButtonTool26_2, PopupMenuTool4, ButtonTool28, ButtonTool6_2, ButtonTool7_1, PopupMenuTool3_2, ButtonTool25_1, ComboBoxTool1_2, ComboBoxTool2_1, ButtonTool27_1, PopupMenuTool1_1, PopupMenuTool2_1, StateButtonTool4_1, StateButtonTool5_1, StateButtonTool8_1, StateButtonTool1_3, StateButtonTool3_3, StateButtonTool2_3, StateButtonTool6_2, StateButtonTool7_1})
        '
        '_TortenixRichTextEditor_Toolbars_Dock_Area_Bottom
        '
        Me._TortenixRichTextEditor_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixRichTextEditor_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixRichTextEditor_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._TortenixRichTextEditor_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixRichTextEditor_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 596)
        Me._TortenixRichTextEditor_Toolbars_Dock_Area_Bottom.Name = "_TortenixRichTextEditor_Toolbars_Dock_Area_Bottom"
        Me._TortenixRichTextEditor_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(1140, 0)
        Me._TortenixRichTextEditor_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbManager
        '
        '_TortenixRichTextEditor_Toolbars_Dock_Area_Left
        '
        Me._TortenixRichTextEditor_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixRichTextEditor_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixRichTextEditor_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._TortenixRichTextEditor_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixRichTextEditor_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 188)
        Me._TortenixRichTextEditor_Toolbars_Dock_Area_Left.Name = "_TortenixRichTextEditor_Toolbars_Dock_Area_Left"
        Me._TortenixRichTextEditor_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 408)
        Me._TortenixRichTextEditor_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbManager
        '
        '_TortenixRichTextEditor_Toolbars_Dock_Area_Right
        '
        Me._TortenixRichTextEditor_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixRichTextEditor_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixRichTextEditor_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._TortenixRichTextEditor_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixRichTextEditor_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(1140, 188)
        Me._TortenixRichTextEditor_Toolbars_Dock_Area_Right.Name = "_TortenixRichTextEditor_Toolbars_Dock_Area_Right"
        Me._TortenixRichTextEditor_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 408)
        Me._TortenixRichTextEditor_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbManager
        '
        'UltraSpellChecker1
        '
        Me.UltraSpellChecker1.ContainingControl = Me
        Me.UltraSpellChecker1.Mode = Infragistics.Win.UltraWinSpellChecker.SpellCheckingMode.AsYouType
        '
        'tcEditor
        '
        Me.tcEditor.AllowTabClosing = False
        Me.tcEditor.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tcEditor.Controls.Add(Me.UltraTabPageControl1)
        Me.tcEditor.Controls.Add(Me.UltraTabPageControl2)
        Me.tcEditor.Controls.Add(Me.UltraTabPageControl3)
        Me.tcEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcEditor.Location = New System.Drawing.Point(0, 188)
        Me.tcEditor.Margin = New System.Windows.Forms.Padding(0)
        Me.tcEditor.Name = "tcEditor"
        Me.tcEditor.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tcEditor.Size = New System.Drawing.Size(1140, 408)
        Me.tcEditor.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.VisualStudio2005
        Me.tcEditor.TabIndex = 5
        Me.tcEditor.TabOrientation = Infragistics.Win.UltraWinTabs.TabOrientation.BottomLeft
        UltraTab1.Key = "Design"
        UltraTab1.TabPage = Me.UltraTabPageControl1
        UltraTab1.Text = "Design    "
        UltraTab2.Key = "HTML"
        UltraTab2.TabPage = Me.UltraTabPageControl2
        UltraTab2.Text = "HTML"
        UltraTab3.Key = "SpellChecker"
        UltraTab3.TabPage = Me.UltraTabPageControl3
        UltraTab3.Text = "SpellChecker"
        UltraTab3.Visible = False
        Me.tcEditor.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(1138, 387)
        '
        'OpenFileDialog
        '
        Me.OpenFileDialog.FileName = "OpenFileDialog1"
        '
        'TortenixHTML
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tcEditor)
        Me.Controls.Add(Me._TortenixRichTextEditor_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._TortenixRichTextEditor_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._TortenixRichTextEditor_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._TortenixRichTextEditor_Toolbars_Dock_Area_Top)
        Me.Name = "TortenixHTML"
        Me.Size = New System.Drawing.Size(1140, 596)
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.UltraTabPageControl3.ResumeLayout(False)
        Me.UltraTabPageControl3.PerformLayout()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraSpellChecker1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tcEditor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcEditor.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents tbManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _TortenixRichTextEditor_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixRichTextEditor_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixRichTextEditor_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixRichTextEditor_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents UltraSpellChecker1 As Infragistics.Win.UltraWinSpellChecker.UltraSpellChecker
    Friend WithEvents tcEditor As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents RichTextBox As System.Windows.Forms.RichTextBox
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents txtSpellChecker As System.Windows.Forms.TextBox

End Class
