' Builds two label popup menus in the "Label" group of the ribbon's "Communicate" tab, one for the
' current record and one for a selection of records. Each menu holds a button for every
' communication entry that has a first address line, then a button for every user-defined label
' document, then a "Manage items in menu" button. Every tool gets a unique key from the shared
' LastMenuKey counter. Each key is also registered in m_htToolDynamicMenuItems with a
' DynamicMenuItem that records the menu type, the source data and the document ID.
Imports Tortenix.CoreV4
Imports Tortenix.DataObject

Partial Public Class frmRecordCardBase
    Inherits Tortenix.CoreV4.frmBase

    ''' <summary>
    ''' ToolCnt is passed ByRef and grows by one for each address-based button in either menu, so
    ''' the caller gets the combined count. Document buttons and the manage buttons are not counted.
    ''' </summary>
    Private Sub BuildLabelMenus(ComInfoList As List(Of Tortenix.CoreV4.CommunicationInfo), CommItemCnt As Integer, ByRef ToolCnt As Integer, ListOfSingleLabelDocs As List(Of dtoDocumentLookup), ListOfMultipleLabelDocs As List(Of dtoDocumentLookup), ExtractSingleDesc As String, ExtractPluralDesc As String)
        Dim Tool As Infragistics.Win.UltraWinToolbars.ButtonTool
        Dim LabelGroupTool As Infragistics.Win.UltraWinToolbars.PopupMenuTool = Nothing
        Dim LabelGroupToolKey As String
        ' Keys are built from LastMenuKey before it is incremented. For example, a counter of 40
        ' gives "Label_40" and leaves the counter at 41, so the next tool's key cannot collide
        ' with this one.
        LabelGroupToolKey = "Label_" & LastMenuKey
        LabelGroupTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool(LabelGroupToolKey)
        With LabelGroupTool
            LastMenuKey += 1
            .SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
            .SharedProps.AppearancesSmall.Appearance.Image = My.Resources.Labels16
            .SharedProps.AppearancesLarge.Appearance.Image = My.Resources.Labels32
            .SharedProps.Caption = "Labels"
        End With
        ' The popup is added to the toolbar manager's root Tools collection before it is placed in
        ' the ribbon group, because the ribbon holds an instance of a tool that must already exist
        ' there.
        tbRecordCardBase.Tools.Add(LabelGroupTool)
        'and add to ribbon
        With tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("Label")
            .Tools.Add(LabelGroupTool)
            ' Only the two popup menus are shown large on the ribbon. Their child buttons are set
            ' to Normal further down.
            .Tools(LabelGroupTool.Key).InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        End With

        For Each ComInfo In ComInfoList
            ' Entries marked Individual or Both go into the single-record menu. Entries marked
            ' Both appear in both menus.
            If ComInfo.MenuTypeSelection = CommunicationInfo.MenuTypeSelectionEnum.Individual Or ComInfo.MenuTypeSelection = CommunicationInfo.MenuTypeSelectionEnum.Both Then
                ' An entry with an empty first address line gets no button. The tab and group are
                ' still made visible below, because that step sits outside this test.
                If ComInfo.AddressLine1 <> "" Then
                    ToolCnt += 1
                    LabelGroupToolKey = "Label_" & LastMenuKey
                    Tool = New Infragistics.Win.UltraWinToolbars.ButtonTool(LabelGroupToolKey)
                    With Tool
                        LastMenuKey += 1
                        .SharedProps.Caption = ComInfo.Description
                        ' The key links this button to a LabelIndividual action carrying the whole
                        ' CommunicationInfo, so the click can be resolved later without parsing
                        ' the caption.
                        m_htToolDynamicMenuItems.Add(LabelGroupToolKey, New DynamicMenuItem(DynamicMenuItem.DynamicMenuTypeEnum.LabelIndividual, ComInfo, ""))
                        .SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
                        .SharedProps.AppearancesSmall.Appearance.Image = My.Resources.Labels16
                        .SharedProps.AppearancesLarge.Appearance.Image = My.Resources.Labels32
                    End With
                    ' The button is added to the root collection first, so that the popup can then
                    ' take an instance of it. The instance properties are reached afterwards
                    ' through the popup's own Tools collection by key.
                    tbRecordCardBase.Tools.Add(Tool)
                    LabelGroupTool.Tools.Add(Tool)

                    With LabelGroupTool.Tools(Tool.Key).InstanceProps
                        .Visible = Infragistics.Win.DefaultableBoolean.True

                        .PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Normal
                    End With

                End If
                'and add to ribbon
                tbRecordCardBase.Ribbon.Tabs("Communicate").Visible = True
                tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("Label").Visible = True

            End If
        Next

        ' intCnt marks the first document button so that a separator can be drawn above it.
        Dim intCnt As Integer = 0
        For Each dto In ListOfSingleLabelDocs
            intCnt += 1
            LabelGroupToolKey = "UserDefined_" & LastMenuKey
            Tool = New Infragistics.Win.UltraWinToolbars.ButtonTool(LabelGroupToolKey)
            ' Left drops the last five characters of the document name. A 13-character name keeps
            ' its first 8 characters. Names must have at least five characters, or Left is given a
            ' negative length.
            Tool.SharedProps.Caption = Microsoft.VisualBasic.Left(dto.DocumentName, dto.DocumentName.Length - 5) & " to " & ExtractSingleDesc
            ' ComInfoList(0) is read whenever there is at least one document, so the list must not
            ' be empty then. The stored text is the trimmed name plus " to ", without
            ' ExtractSingleDesc.
            m_htToolDynamicMenuItems.Add(LabelGroupToolKey, New DynamicMenuItem(DynamicMenuItem.DynamicMenuTypeEnum.DocumentLabelIndividual, dto.DocumentName, ComInfoList(0), Microsoft.VisualBasic.Left(dto.DocumentName, dto.DocumentName.Length - 5) & " to ", dto.ID))
            With Tool
                LastMenuKey += 1
                .SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
                .SharedProps.AppearancesSmall.Appearance.Image = LabelGroupTool.SharedProps.AppearancesSmall.Appearance.Image
            End With
            tbRecordCardBase.Tools.Add(Tool)
            LabelGroupTool.Tools.Add(Tool)

            With LabelGroupTool.Tools(Tool.Key).InstanceProps
                .Visible = Infragistics.Win.DefaultableBoolean.True
                .PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Normal

                ' Only the first document button starts a new group. This separates the document
                ' buttons from the address-based buttons above them.
                .IsFirstInGroup = (intCnt = 1)
            End With
        Next
        intCnt += 1
        LabelGroupToolKey = "UserDefined_" & LastMenuKey
        Tool = New Infragistics.Win.UltraWinToolbars.ButtonTool(LabelGroupToolKey)
        Tool.SharedProps.Caption = "Manage items in menu"
        ' The manage button carries only its caption and the DocumentLabelModifyMenu type, with no
        ' document or communication data.
        m_htToolDynamicMenuItems.Add(LabelGroupToolKey, New DynamicMenuItem(DynamicMenuItem.DynamicMenuTypeEnum.DocumentLabelModifyMenu, Tool.SharedProps.Caption))
        With Tool
            LastMenuKey += 1
            .SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
            .SharedProps.AppearancesSmall.Appearance.Image = LabelGroupTool.SharedProps.AppearancesSmall.Appearance.Image
        End With
        tbRecordCardBase.Tools.Add(Tool)
        LabelGroupTool.Tools.Add(Tool)

        With LabelGroupTool.Tools(Tool.Key).InstanceProps
            .Visible = Infragistics.Win.DefaultableBoolean.True
            .PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Normal

            ' The manage button always starts its own group, so a separator is drawn above it even
            ' when no documents were listed.
            .IsFirstInGroup = True
        End With

        'NOW SECOND SET OF LABELS
        LabelGroupTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Label_" & LastMenuKey)
        ' The counter advances for the second popup as well, so its key stays distinct from every
        ' key in the first menu.
        With LabelGroupTool
            LastMenuKey += 1
            .SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
            .SharedProps.AppearancesSmall.Appearance.Image = My.Resources.Labels16
            .SharedProps.AppearancesLarge.Appearance.Image = My.Resources.Labels32
            .SharedProps.Caption = "Labels for Selection"
        End With
        tbRecordCardBase.Tools.Add(LabelGroupTool)
        'and add to ribbon
        With tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("Label")
            .Tools.Add(LabelGroupTool)
            .Tools(LabelGroupTool.Key).InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        End With
        For Each ComInfo In ComInfoList
            ' Entries marked Selection or Both go into the selection menu. The same address-line
            ' rule applies here.
            If ComInfo.MenuTypeSelection = CommunicationInfo.MenuTypeSelectionEnum.Selection Or ComInfo.MenuTypeSelection = CommunicationInfo.MenuTypeSelectionEnum.Both Then
                If ComInfo.AddressLine1 <> "" Then
                    ToolCnt += 1
                    LabelGroupToolKey = "Label_" & LastMenuKey
                    Tool = New Infragistics.Win.UltraWinToolbars.ButtonTool(LabelGroupToolKey)
                    With Tool
                        LastMenuKey += 1
                        ' The caption pluralises by adding "s". For example, a description of
                        ' "Member" becomes "Selection of Members".
                        .SharedProps.Caption = "Selection of " & ComInfo.Description & "s"
                        ' Unlike the individual items, which pass an empty string, selection items
                        ' pass the full caption to the DynamicMenuItem.
                        m_htToolDynamicMenuItems.Add(LabelGroupToolKey, New DynamicMenuItem(DynamicMenuItem.DynamicMenuTypeEnum.LabelSelection, ComInfo, Tool.SharedProps.Caption))
                        .SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
                        .SharedProps.AppearancesSmall.Appearance.Image = My.Resources.Labels16
                        .SharedProps.AppearancesLarge.Appearance.Image = My.Resources.Labels32
                    End With
                    tbRecordCardBase.Tools.Add(Tool)
                    LabelGroupTool.Tools.Add(Tool)

                    With LabelGroupTool.Tools(Tool.Key).InstanceProps
                        .Visible = Infragistics.Win.DefaultableBoolean.True

                        .PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Normal
                    End With

                End If
                'and add to ribbon
                tbRecordCardBase.Ribbon.Tabs("Communicate").Visible = True
                tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("Label").Visible = True

            End If
        Next

        ' The counter is reset so that the first multiple-label document again gets the group
        ' separator.
        intCnt = 0
        For Each dto In ListOfMultipleLabelDocs
            intCnt += 1
            LabelGroupToolKey = "UserDefined_" & LastMenuKey
            Tool = New Infragistics.Win.UltraWinToolbars.ButtonTool(LabelGroupToolKey)
            Tool.SharedProps.Caption = Microsoft.VisualBasic.Left(dto.DocumentName, dto.DocumentName.Length - 5) & " to " & ExtractPluralDesc
            ' Unlike the single-record documents, this stores the full caption, including
            ' ExtractPluralDesc, as the DynamicMenuItem text.
            m_htToolDynamicMenuItems.Add(LabelGroupToolKey, New DynamicMenuItem(DynamicMenuItem.DynamicMenuTypeEnum.DocumentLabelSelection, dto.DocumentName, ComInfoList(0), Tool.SharedProps.Caption, dto.ID))
            With Tool
                LastMenuKey += 1
                .SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
                ' Only the small image is copied from the popup. These buttons are added at Normal
                ' size, which uses the small image.
                .SharedProps.AppearancesSmall.Appearance.Image = LabelGroupTool.SharedProps.AppearancesSmall.Appearance.Image
            End With
            tbRecordCardBase.Tools.Add(Tool)
            LabelGroupTool.Tools.Add(Tool)

            With LabelGroupTool.Tools(Tool.Key).InstanceProps
                .Visible = Infragistics.Win.DefaultableBoolean.True
                .PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Normal

                .IsFirstInGroup = (intCnt = 1)
            End With
        Next
        intCnt += 1
        LabelGroupToolKey = "UserDefined_" & LastMenuKey
        Tool = New Infragistics.Win.UltraWinToolbars.ButtonTool(LabelGroupToolKey)
        Tool.SharedProps.Caption = "Manage items in menu"
        ' This manage button is registered under its own new key. Both menus therefore reach the
        ' same DocumentLabelModifyMenu action through different keys.
        m_htToolDynamicMenuItems.Add(LabelGroupToolKey, New DynamicMenuItem(DynamicMenuItem.DynamicMenuTypeEnum.DocumentLabelModifyMenu, Tool.SharedProps.Caption))
        With Tool
            LastMenuKey += 1
            .SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
            .SharedProps.AppearancesSmall.Appearance.Image = LabelGroupTool.SharedProps.AppearancesSmall.Appearance.Image
        End With
        tbRecordCardBase.Tools.Add(Tool)
        LabelGroupTool.Tools.Add(Tool)

        With LabelGroupTool.Tools(Tool.Key).InstanceProps
            .Visible = Infragistics.Win.DefaultableBoolean.True
            .PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Normal

            ' As in the first menu, a separator always sets the manage button apart from the
            ' document buttons.
            .IsFirstInGroup = True
        End With

    End Sub
End Class
