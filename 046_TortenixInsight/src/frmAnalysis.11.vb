' Shows, hides and fills in the ribbon tools of tbManager to match the report designer and the
' objects selected in it. DisableDesignTools resets the ribbon: it hides every object-level group
' and tool, and shows or hides the ReportDesign tab's Groups group depending on whether the design
' is a template. The Enable methods each reveal a subset for one kind of selection, and the field
' and display-object ones also copy the selection's current formatting into tool captions, text
' and checked states. The Enable methods only ever set Visible to True, so tools left visible by
' an earlier selection disappear only if DisableDesignTools runs first.
Imports Infragistics.Win.UltraWinToolbars

Partial Class frmAnalysis
    Inherits Tortenix.CoreV4.frmBase

    ''' <summary>
    ''' Resets the ribbon to its state with no object tools showing; ReportDesigner may be Nothing,
    ''' in which case the Groups group is shown just as for a design that isn't a template.
    ''' </summary>
    Private Sub DisableDesignTools(ReportDesigner As ReportDesigner)
        If ReportDesigner IsNot Nothing Then
            ' A template design hides the Groups group on the ReportDesign tab; any other design,
            ' and a missing designer, show it.
            If ReportDesigner.Design.isTemplate() Then
                tbManager.Ribbon.Tabs("ReportDesign").Groups("Groups").Visible = False
            Else
                tbManager.Ribbon.Tabs("ReportDesign").Groups("Groups").Visible = True
            End If
        Else
            tbManager.Ribbon.Tabs("ReportDesign").Groups("Groups").Visible = True
        End If
        ' Only the groups inside ObjectDesign are hidden here, not the tab itself, so the tab
        ' keeps whatever visibility it last had.
        tbManager.Ribbon.Tabs("ObjectDesign").Groups("Position").Visible = False
        tbManager.Ribbon.Tabs("ObjectDesign").Groups("Text").Visible = False
        tbManager.Ribbon.Tabs("ObjectDesign").Groups("Borders").Visible = False
        tbManager.Ribbon.Tabs("ObjectDesign").Groups("Shapes").Visible = False
        tbManager.Ribbon.Tabs("ObjectDesign").Groups("Images").Visible = False
        ' Hiding through SharedProps hides the tool everywhere it appears in the ribbon, not just
        ' one instance; every key here must exist in tbManager.Tools or the lookup fails.
        tbManager.Tools("FontList").SharedProps.Visible = False
        tbManager.Tools("FontSize").SharedProps.Visible = False
        tbManager.Tools("ForeColor").SharedProps.Visible = False
        tbManager.Tools("Background").SharedProps.Visible = False
        tbManager.Tools("Paste").SharedProps.Visible = False
        tbManager.Tools("Cut").SharedProps.Visible = False
        tbManager.Tools("Copy").SharedProps.Visible = False
        tbManager.Tools("FormatPaste").SharedProps.Visible = False
        tbManager.Tools("Bold").SharedProps.Visible = False
        tbManager.Tools("Italic").SharedProps.Visible = False
        tbManager.Tools("Oblique").SharedProps.Visible = False
        tbManager.Tools("Underline").SharedProps.Visible = False
        tbManager.Tools("Strikethrough").SharedProps.Visible = False
        tbManager.Tools("ClearFormat").SharedProps.Visible = False
        tbManager.Tools("GrowFont").SharedProps.Visible = False
        tbManager.Tools("ShrinkFont").SharedProps.Visible = False
        tbManager.Tools("AlignLeft").SharedProps.Visible = False
        tbManager.Tools("AlignCentre").SharedProps.Visible = False
        tbManager.Tools("AlignJustified").SharedProps.Visible = False
        tbManager.Tools("AlignRight").SharedProps.Visible = False
        tbManager.Tools("BottomBorder").SharedProps.Visible = False
        tbManager.Tools("TopBorder").SharedProps.Visible = False
        tbManager.Tools("LeftBorder").SharedProps.Visible = False
        tbManager.Tools("RightBorder").SharedProps.Visible = False
        tbManager.Tools("OutsideBorder").SharedProps.Visible = False
        tbManager.Tools("DoubleLeftBorder").SharedProps.Visible = False
        tbManager.Tools("DoubleRightBorder").SharedProps.Visible = False
        tbManager.Tools("DoubleTopBorder").SharedProps.Visible = False
        tbManager.Tools("DoubleBottomBorder").SharedProps.Visible = False
        tbManager.Tools("DoubleOutsideBorder").SharedProps.Visible = False
        tbManager.Tools("ClearBorder").SharedProps.Visible = False
        tbManager.Tools("BorderColor").SharedProps.Visible = False
        tbManager.Tools("Visible").SharedProps.Visible = False
        tbManager.Tools("BorderThickness").SharedProps.Visible = False
        tbManager.Tools("Opacity").SharedProps.Visible = False
        tbManager.Tools("Nudge").SharedProps.Visible = False
        tbManager.Tools("Align").SharedProps.Visible = False
        tbManager.Tools("Centre").SharedProps.Visible = False
        tbManager.Tools("Size").SharedProps.Visible = False
        tbManager.Tools("EditText").SharedProps.Visible = False
        tbManager.Tools("InsertText").SharedProps.Visible = False
        tbManager.Tools("ConverttoLocalField").SharedProps.Visible = False
        tbManager.Tools("AddSummary").SharedProps.Visible = False
        tbManager.Tools("SubAreaAdd").SharedProps.Visible = False
        tbManager.Tools("SubAreaRemove").SharedProps.Visible = False
        tbManager.Tools("Touch").SharedProps.Visible = False
    End Sub

    ''' <summary>
    ''' Reveals the tools common to any selected display object, makes the ObjectDesign tab and its
    ''' Position group visible, and loads the Visible and Opacity tools from the current selection.
    ''' </summary>
    Private Sub EnableDisplayObjectTools(ReportDesigner As ReportDesigner, SelectedObjects As List(Of ReportDesignControls.DesignUIBase))
        tbManager.Ribbon.Tabs("ObjectDesign").Visible = True
        tbManager.Ribbon.Tabs("ObjectDesign").Groups("Position").Visible = True
        tbManager.Tools("Visible").SharedProps.Visible = True
        tbManager.Tools("Opacity").SharedProps.Visible = True
        ' The button is checked when GetVisibleValue returns False, so a pressed Visible button
        ' stands for hidden objects, not visible ones.
        CType(tbManager.Tools("Visible"), StateButtonTool).Checked = Not ReportDesigner.GetVisibleValue(SelectedObjects)
        CType(tbManager.Tools("Visible"), StateButtonTool).SharedProps.Caption = ReportDesigner.GetVisibleText(SelectedObjects)
        ' Opacity is read by property name through GetTextValue, the same helper used for font and
        ' border thickness text.
        CType(tbManager.Tools("Opacity"), ComboBoxTool).Text = ReportDesigner.GetTextValue(SelectedObjects, "Opacity")
        tbManager.Tools("Paste").SharedProps.Visible = True
        tbManager.Tools("Cut").SharedProps.Visible = True
        tbManager.Tools("Copy").SharedProps.Visible = True
        tbManager.Tools("ForeColor").SharedProps.Visible = True
        tbManager.Tools("Background").SharedProps.Visible = True
        tbManager.Tools("Nudge").SharedProps.Visible = True
        tbManager.Tools("Align").SharedProps.Visible = True
        tbManager.Tools("Centre").SharedProps.Visible = True
        tbManager.Tools("Size").SharedProps.Visible = True
    End Sub

    ''' <summary>
    ''' Reveals the text and border tools for a field selection and copies the selection's
    ''' formatting into them; it does not make the ObjectDesign tab visible, it only selects it at
    ''' the end.
    ''' </summary>
    Private Sub EnableFieldTools(ReportDesigner As ReportDesigner, SelectedObjects As List(Of ReportDesignControls.DesignUIBase))
        tbManager.Tools("Visible").SharedProps.Visible = True
        tbManager.Ribbon.Tabs("ObjectDesign").Groups("Text").Visible = True
        tbManager.Ribbon.Tabs("ObjectDesign").Groups("Borders").Visible = True
        tbManager.Tools("FormatPaste").SharedProps.Visible = True
        tbManager.Tools("FontList").SharedProps.Visible = True
        tbManager.Tools("FontSize").SharedProps.Visible = True
        tbManager.Tools("Bold").SharedProps.Visible = True
        tbManager.Tools("Italic").SharedProps.Visible = True
        tbManager.Tools("Oblique").SharedProps.Visible = True
        tbManager.Tools("Underline").SharedProps.Visible = True
        tbManager.Tools("Strikethrough").SharedProps.Visible = True
        tbManager.Tools("ClearFormat").SharedProps.Visible = True
        tbManager.Tools("GrowFont").SharedProps.Visible = True
        tbManager.Tools("ShrinkFont").SharedProps.Visible = True
        tbManager.Tools("BottomBorder").SharedProps.Visible = True
        tbManager.Tools("TopBorder").SharedProps.Visible = True
        tbManager.Tools("LeftBorder").SharedProps.Visible = True
        tbManager.Tools("RightBorder").SharedProps.Visible = True
        tbManager.Tools("OutsideBorder").SharedProps.Visible = True
        tbManager.Tools("DoubleLeftBorder").SharedProps.Visible = True
        tbManager.Tools("DoubleRightBorder").SharedProps.Visible = True
        tbManager.Tools("DoubleTopBorder").SharedProps.Visible = True
        tbManager.Tools("DoubleBottomBorder").SharedProps.Visible = True
        tbManager.Tools("DoubleOutsideBorder").SharedProps.Visible = True
        tbManager.Tools("ClearBorder").SharedProps.Visible = True
        tbManager.Tools("BorderColor").SharedProps.Visible = True
        tbManager.Tools("BorderThickness").SharedProps.Visible = True
        tbManager.Tools("AlignLeft").SharedProps.Visible = True
        tbManager.Tools("AlignCentre").SharedProps.Visible = True
        tbManager.Tools("AlignJustified").SharedProps.Visible = True
        tbManager.Tools("AlignRight").SharedProps.Visible = True
        tbManager.Tools("AddSummary").SharedProps.Visible = True
        ' Because And evaluates both sides, SelectedObjects(0) is read and cast to
        ' DesignUIDisplayObject whatever the count, so the list must hold at least one display
        ' object; EditText appears only for exactly one text field.
        If SelectedObjects.Count = 1 And CType(SelectedObjects(0), ReportDesignControls.DesignUIDisplayObject).DisplayObject.DisplayObjectType = ReportTypes.DisplayObjectTypeEnum.TextField Then tbManager.Tools("EditText").SharedProps.Visible = True
        ' e stays True only if every selected object is a TextField; for example text, text, shape
        ' sets it False at the third item and stops the loop. The For Each variable's type means
        ' every item must cast to DesignUIDisplayObject.
        Dim e As Boolean = True
        For Each o As ReportDesignControls.DesignUIDisplayObject In SelectedObjects
            If Not (o.DisplayObject.DisplayObjectType = ReportTypes.DisplayObjectTypeEnum.TextField) Then
                e = False
                Exit For
            End If
        Next
        ' ConverttoLocalField is offered only when the whole selection is text fields.
        If e Then tbManager.Tools("ConverttoLocalField").SharedProps.Visible = True
        ' Font family and size are read from the selection by property name and shown as text in
        ' the font tools.
        CType(tbManager.Tools("FontList"), FontListTool).Text = ReportDesigner.GetTextValue(SelectedObjects, "FontFamilyName")
        CType(tbManager.Tools("FontSize"), ComboBoxTool).Text = ReportDesigner.GetTextValue(SelectedObjects, "FontSize")
        ' Each style button's checked state comes from the designer's own getter for that
        ' attribute across the selected objects.
        CType(tbManager.Tools("Bold"), StateButtonTool).Checked = ReportDesigner.GetBoldValue(SelectedObjects)
        CType(tbManager.Tools("Italic"), StateButtonTool).Checked = ReportDesigner.GetItalicValue(SelectedObjects)
        CType(tbManager.Tools("Oblique"), StateButtonTool).Checked = ReportDesigner.GetObliqueValue(SelectedObjects)
        CType(tbManager.Tools("Underline"), StateButtonTool).Checked = ReportDesigner.GetTextDecorationValue(SelectedObjects, ReportTypes.TextDecorationEnum.Underline)
        CType(tbManager.Tools("Strikethrough"), StateButtonTool).Checked = ReportDesigner.GetTextDecorationValue(SelectedObjects, ReportTypes.TextDecorationEnum.Strikethrough)
        ' One alignment button is checked per TextAlignment value asked about, so the four buttons
        ' are queried separately rather than from one stored value.
        CType(tbManager.Tools("AlignLeft"), StateButtonTool).Checked = ReportDesigner.GetTextAlignValue(SelectedObjects, System.Windows.TextAlignment.Left)
        CType(tbManager.Tools("AlignCentre"), StateButtonTool).Checked = ReportDesigner.GetTextAlignValue(SelectedObjects, System.Windows.TextAlignment.Center)
        CType(tbManager.Tools("AlignJustified"), StateButtonTool).Checked = ReportDesigner.GetTextAlignValue(SelectedObjects, System.Windows.TextAlignment.Justify)
        CType(tbManager.Tools("AlignRight"), StateButtonTool).Checked = ReportDesigner.GetTextAlignValue(SelectedObjects, System.Windows.TextAlignment.Right)
        ' Single-line border state is read per side by passing the side's property name and the
        ' SingleLine border type.
        CType(tbManager.Tools("BottomBorder"), StateButtonTool).Checked = ReportDesigner.GetBorderValue(SelectedObjects, "BottomBorder", ReportTypes.BorderTypeEnum.SingleLine)
        CType(tbManager.Tools("TopBorder"), StateButtonTool).Checked = ReportDesigner.GetBorderValue(SelectedObjects, "TopBorder", ReportTypes.BorderTypeEnum.SingleLine)
        CType(tbManager.Tools("LeftBorder"), StateButtonTool).Checked = ReportDesigner.GetBorderValue(SelectedObjects, "LeftBorder", ReportTypes.BorderTypeEnum.SingleLine)
        CType(tbManager.Tools("RightBorder"), StateButtonTool).Checked = ReportDesigner.GetBorderValue(SelectedObjects, "RightBorder", ReportTypes.BorderTypeEnum.SingleLine)
        ' When all four single sides are set, they are shown as one OutsideBorder instead: Outside
        ' is checked and the four side buttons are cleared. With bottom, top and left set but
        ' right not, Outside stays unchecked and the three sides remain checked.
        If CType(tbManager.Tools("BottomBorder"), StateButtonTool).Checked And CType(tbManager.Tools("TopBorder"), StateButtonTool).Checked And CType(tbManager.Tools("LeftBorder"), StateButtonTool).Checked And CType(tbManager.Tools("RightBorder"), StateButtonTool).Checked Then
            CType(tbManager.Tools("OutsideBorder"), StateButtonTool).Checked = True
            CType(tbManager.Tools("BottomBorder"), StateButtonTool).Checked = False
            CType(tbManager.Tools("TopBorder"), StateButtonTool).Checked = False
            CType(tbManager.Tools("LeftBorder"), StateButtonTool).Checked = False
            CType(tbManager.Tools("RightBorder"), StateButtonTool).Checked = False
        Else
            CType(tbManager.Tools("OutsideBorder"), StateButtonTool).Checked = False
        End If
        ' Double-line borders are queried separately from single-line ones, so the two sets of
        ' buttons never affect each other's checked state.
        CType(tbManager.Tools("DoubleBottomBorder"), StateButtonTool).Checked = ReportDesigner.GetBorderValue(SelectedObjects, "BottomBorder", ReportTypes.BorderTypeEnum.DoubleLine)
        CType(tbManager.Tools("DoubleTopBorder"), StateButtonTool).Checked = ReportDesigner.GetBorderValue(SelectedObjects, "TopBorder", ReportTypes.BorderTypeEnum.DoubleLine)
        CType(tbManager.Tools("DoubleLeftBorder"), StateButtonTool).Checked = ReportDesigner.GetBorderValue(SelectedObjects, "LeftBorder", ReportTypes.BorderTypeEnum.DoubleLine)
        CType(tbManager.Tools("DoubleRightBorder"), StateButtonTool).Checked = ReportDesigner.GetBorderValue(SelectedObjects, "RightBorder", ReportTypes.BorderTypeEnum.DoubleLine)
        ' Same collapse as the single-line case: all four double sides set becomes
        ' DoubleOutsideBorder checked with the four double sides cleared.
        If CType(tbManager.Tools("DoubleBottomBorder"), StateButtonTool).Checked And CType(tbManager.Tools("DoubleTopBorder"), StateButtonTool).Checked And CType(tbManager.Tools("DoubleLeftBorder"), StateButtonTool).Checked And CType(tbManager.Tools("DoubleRightBorder"), StateButtonTool).Checked Then
            CType(tbManager.Tools("DoubleOutsideBorder"), StateButtonTool).Checked = True
            CType(tbManager.Tools("DoubleBottomBorder"), StateButtonTool).Checked = False
            CType(tbManager.Tools("DoubleTopBorder"), StateButtonTool).Checked = False
            CType(tbManager.Tools("DoubleLeftBorder"), StateButtonTool).Checked = False
            CType(tbManager.Tools("DoubleRightBorder"), StateButtonTool).Checked = False
        Else
            CType(tbManager.Tools("DoubleOutsideBorder"), StateButtonTool).Checked = False
        End If
        ' Border thickness text is read from the BorderStrokeThickness property of the selection.
        CType(tbManager.Tools("BorderThickness"), ComboBoxTool).Text = ReportDesigner.GetTextValue(SelectedObjects, "BorderStrokeThickness")
        ' Switching to ObjectDesign brings the newly revealed field tools into view.
        tbManager.Ribbon.SelectedTab = tbManager.Ribbon.Tabs("ObjectDesign")
    End Sub

    ''' <summary>
    ''' Shape selections get only the Visible tool, the Shapes group and Touch, and the ribbon
    ''' switches to ObjectDesign.
    ''' </summary>
    Private Sub EnableShapeTools(ReportDesigner As ReportDesigner, SelectedObjects As List(Of ReportDesignControls.DesignUIBase))
        tbManager.Tools("Visible").SharedProps.Visible = True
        tbManager.Ribbon.Tabs("ObjectDesign").Groups("Shapes").Visible = True
        tbManager.Ribbon.SelectedTab = tbManager.Ribbon.Tabs("ObjectDesign")
        tbManager.Tools("Touch").SharedProps.Visible = True
    End Sub

    ''' <summary>
    ''' Image selections get the Visible tool and the Images group, and the ribbon switches to
    ''' ObjectDesign.
    ''' </summary>
    Private Sub EnableImageTools(ReportDesigner As ReportDesigner, SelectedObjects As List(Of ReportDesignControls.DesignUIBase))
        tbManager.Tools("Visible").SharedProps.Visible = True
        tbManager.Ribbon.Tabs("ObjectDesign").Groups("Images").Visible = True
        tbManager.Ribbon.SelectedTab = tbManager.Ribbon.Tabs("ObjectDesign")
    End Sub

    ''' <summary>
    ''' SubAreaAdd appears only when exactly one object is selected and it is a DesignUIArea;
    ''' AndAlso means an empty list never reaches the index, and selecting two areas leaves the tool
    ''' hidden.
    ''' </summary>
    Private Sub EnableAreaTools(ReportDesigner As ReportDesigner, SelectedObjects As List(Of ReportDesignControls.DesignUIBase))
        If SelectedObjects.Count = 1 AndAlso TypeOf SelectedObjects(0) Is ReportDesignControls.DesignUIArea Then tbManager.Tools("SubAreaAdd").SharedProps.Visible = True
    End Sub

End Class
