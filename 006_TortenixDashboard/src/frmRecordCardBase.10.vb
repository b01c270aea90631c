' Builds the "Write" group of the Communicate ribbon tab from communication entries and user
' documents. Each menu entry is a toolbar button whose key is recorded in m_htToolDynamicMenuItems
' with a DynamicMenuItem saying which write action it triggers. LastMenuKey is the shared counter
' that keeps keys unique across every menu this form builds. Two popups are made in turn: "Write
' To" for single letters and user documents, then "Write to Selection" for emailing a selection
' and multi-record documents. Each popup ends with a "Manage items in menu" entry.
Imports Infragistics.Win.Printing
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Documents.Excel
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinListView

Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.Insight
Imports Tortenix.Core


Partial Public Class frmRecordCardBase
    Inherits CoreV4.frmBase


    ''' <summary>
    ''' ToolCnt is passed ByRef so the caller's count rises by one for each address or email button
    ''' added; document and manage buttons are not counted. CommItemCnt is not read here.
    ''' </summary>
    Private Sub BuildWriteMenus(ComInfoList As Generic.List(Of CommunicationInfo), ByVal CommItemCnt As Integer, ByRef ToolCnt As Integer,
                            ListOfSingleWriteDocs As List(Of dtoDocumentLookup),
                            ListOfMultipleWriteDocs As List(Of dtoDocumentLookup),
                            ExtractSingleDesc As String,
                            ExtractPluralDesc As String)

        Dim tl As ButtonTool
        Dim tlWrite As PopupMenuTool = Nothing
        Dim KeyString As String = ""

        ' The key is built from LastMenuKey before the increment, and every later tool does the
        ' same, so no two tools get the same key.
        tlWrite = New PopupMenuTool("Write_" & LastMenuKey)
        LastMenuKey += 1
        tlWrite.SharedProps.DisplayStyle = ToolDisplayStyle.ImageAndText
        tlWrite.SharedProps.AppearancesSmall.Appearance.Image = My.Resources.RichText16
        tlWrite.SharedProps.AppearancesLarge.Appearance.Image = My.Resources.RichText32
        tlWrite.SharedProps.Caption = "Write To"
        ' A tool must be in the manager's Tools collection before a ribbon group or popup can hold
        ' an instance of it.
        Me.tbRecordCardBase.Tools.Add(tlWrite)
        Me.tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("Write").Tools.Add(tlWrite)
        ' The instance is looked up again by key because size is a per-instance setting, not a
        ' shared one.
        Me.tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("Write").Tools(tlWrite.Key).InstanceProps.PreferredSizeOnRibbon = RibbonToolSize.Large

        For Each c As CommunicationInfo In ComInfoList
            ' Entries flagged Letter or All are included here; Email-only entries are left for the
            ' selection popup.
            If c.MenuTypeSelection = CommunicationInfo.MenuTypeSelectionEnum.Letter Or c.MenuTypeSelection = CommunicationInfo.MenuTypeSelectionEnum.All Then
                ' An entry with no first address line gets no button, but the tab and group below
                ' are still made visible for it.
                If c.AddressLine1 <> "" Then
                    ToolCnt += 1
                    KeyString = "Write_" & LastMenuKey
                    tl = New ButtonTool(KeyString)
                    LastMenuKey += 1
                    tl.SharedProps.Caption = "Write to " & c.Description
                    ' The Hashtable Add throws on a repeated key, which is why LastMenuKey must
                    ' advance after every key is built.
                    Me.m_htToolDynamicMenuItems.Add(KeyString, New CoreV4.DynamicMenuItem(DynamicMenuItem.DynamicMenuTypeEnum.WriteCommLetter, c, ""))

                    tl.SharedProps.DisplayStyle = ToolDisplayStyle.ImageAndText
                    tl.SharedProps.AppearancesSmall.Appearance.Image = My.Resources.RichText16
                    tl.SharedProps.AppearancesLarge.Appearance.Image = My.Resources.RichText32
                    Me.tbRecordCardBase.Tools.Add(tl)
                    tlWrite.Tools.Add(tl)
                    CType(tlWrite.Tools(tl.Key).InstanceProps, Infragistics.Win.UltraWinToolbars.ToolInstanceProps).Visible = DefaultableBoolean.True
                    CType(tlWrite.Tools(tl.Key).InstanceProps, Infragistics.Win.UltraWinToolbars.ToolInstanceProps).PreferredSizeOnRibbon = RibbonToolSize.Normal
                End If
                ' Nothing here hides the tab, so it stays as it was unless at least one Letter or
                ' All entry exists.
                Me.tbRecordCardBase.Ribbon.Tabs("Communicate").Visible = True
                Me.tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("Write").Visible = True
            End If
        Next
        Dim x As Integer = 0
        ' A document item needs ComInfoList to hold at least one entry, because each one is bound
        ' to ComInfoList(0).
        For Each d As dtoDocumentLookup In ListOfSingleWriteDocs
            x += 1
            KeyString = "UserDefined_" & LastMenuKey
            tl = New ButtonTool(KeyString)
            ' The last five characters of the name are dropped, so "Welcome.docx" with
            ' ExtractSingleDesc "Client" gives "Welcome to Client". Names shorter than five
            ' characters make the length negative.
            tl.SharedProps.Caption = Strings.Left(d.DocumentName, d.DocumentName.Length - 5) & " to " & ExtractSingleDesc
            ' Unlike the caption, the text stored in the menu item stops at "Welcome to " and
            ' leaves out the extract description.
            Me.m_htToolDynamicMenuItems.Add(KeyString, New CoreV4.DynamicMenuItem(DynamicMenuItem.DynamicMenuTypeEnum.WriteUserDocToCommLetter, d.DocumentName, ComInfoList(0), Strings.Left(d.DocumentName, d.DocumentName.Length - 5) & " to ", d.ID))
            LastMenuKey += 1
            tl.SharedProps.DisplayStyle = ToolDisplayStyle.ImageAndText
            tl.SharedProps.AppearancesSmall.Appearance.Image = tlWrite.SharedProps.AppearancesSmall.Appearance.Image
            Me.tbRecordCardBase.Tools.Add(tl)
            tlWrite.Tools.Add(tl)
            CType(tlWrite.Tools(tl.Key).InstanceProps, Infragistics.Win.UltraWinToolbars.ToolInstanceProps).Visible = DefaultableBoolean.True
            CType(tlWrite.Tools(tl.Key).InstanceProps, Infragistics.Win.UltraWinToolbars.ToolInstanceProps).PreferredSizeOnRibbon = RibbonToolSize.Normal
            ' Only the first document gets IsFirstInGroup (x = 1), which draws a separator between
            ' the address buttons and the document list.
            CType(tlWrite.Tools(tl.Key).InstanceProps, Infragistics.Win.UltraWinToolbars.ToolInstanceProps).IsFirstInGroup = x = 1

        Next
        x += 1
        KeyString = "UserDefined_" & LastMenuKey
        tl = New ButtonTool(KeyString)
        tl.SharedProps.Caption = "Manage items in menu"
        ' This item carries only its caption and an AddRemoveMenuItems type, with no communication
        ' entry or document id.
        Me.m_htToolDynamicMenuItems.Add(KeyString, New CoreV4.DynamicMenuItem(DynamicMenuItem.DynamicMenuTypeEnum.AddRemoveMenuItems, tl.SharedProps.Caption))
        LastMenuKey += 1
        tl.SharedProps.DisplayStyle = ToolDisplayStyle.ImageAndText
        tl.SharedProps.AppearancesSmall.Appearance.Image = tlWrite.SharedProps.AppearancesSmall.Appearance.Image
        Me.tbRecordCardBase.Tools.Add(tl)
        tlWrite.Tools.Add(tl)
        CType(tlWrite.Tools(tl.Key).InstanceProps, Infragistics.Win.UltraWinToolbars.ToolInstanceProps).Visible = DefaultableBoolean.True
        CType(tlWrite.Tools(tl.Key).InstanceProps, Infragistics.Win.UltraWinToolbars.ToolInstanceProps).PreferredSizeOnRibbon = RibbonToolSize.Normal
        ' The manage entry always opens its own group, so it is set apart even when no documents
        ' were listed.
        CType(tlWrite.Tools(tl.Key).InstanceProps, Infragistics.Win.UltraWinToolbars.ToolInstanceProps).IsFirstInGroup = True


        ' Reusing tlWrite leaves the first popup on the ribbon and starts a second one, keyed from
        ' the same counter.
        tlWrite = New PopupMenuTool("Write_" & LastMenuKey)
        LastMenuKey += 1
        tlWrite.SharedProps.DisplayStyle = ToolDisplayStyle.ImageAndText
        tlWrite.SharedProps.AppearancesSmall.Appearance.Image = My.Resources.RichText16
        tlWrite.SharedProps.AppearancesLarge.Appearance.Image = My.Resources.RichText32
        tlWrite.SharedProps.Caption = "Write to Selection"
        Me.tbRecordCardBase.Tools.Add(tlWrite)
        Me.tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("Write").Tools.Add(tlWrite)
        Me.tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("Write").Tools(tlWrite.Key).InstanceProps.PreferredSizeOnRibbon = RibbonToolSize.Large

        For Each c As CommunicationInfo In ComInfoList
            ' Entries flagged Email or All qualify, and a button is only made when an email
            ' address is present.
            If c.MenuTypeSelection = CommunicationInfo.MenuTypeSelectionEnum.Email Or c.MenuTypeSelection = CommunicationInfo.MenuTypeSelectionEnum.All Then
                If c.EmailAddress <> "" Then
                    ToolCnt += 1
                    KeyString = "Write_" & LastMenuKey
                    tl = New ButtonTool(KeyString)
                    LastMenuKey += 1
                    ' The description is pluralised by appending "s", so "Client" becomes "Write
                    ' to selection of Clients".
                    tl.SharedProps.Caption = "Write to selection of " & c.Description & "s"
                    Me.m_htToolDynamicMenuItems.Add(KeyString, New CoreV4.DynamicMenuItem(DynamicMenuItem.DynamicMenuTypeEnum.WriteMultipleEmailToCommRecord_FromUserDoc, c, tl.SharedProps.Caption))

                    tl.SharedProps.DisplayStyle = ToolDisplayStyle.ImageAndText
                    tl.SharedProps.AppearancesSmall.Appearance.Image = My.Resources.RichText16
                    tl.SharedProps.AppearancesLarge.Appearance.Image = My.Resources.RichText32
                    Me.tbRecordCardBase.Tools.Add(tl)
                    tlWrite.Tools.Add(tl)
                    CType(tlWrite.Tools(tl.Key).InstanceProps, Infragistics.Win.UltraWinToolbars.ToolInstanceProps).Visible = DefaultableBoolean.True
                    CType(tlWrite.Tools(tl.Key).InstanceProps, Infragistics.Win.UltraWinToolbars.ToolInstanceProps).PreferredSizeOnRibbon = RibbonToolSize.Normal
                End If
                Me.tbRecordCardBase.Ribbon.Tabs("Communicate").Visible = True
                Me.tbRecordCardBase.Ribbon.Tabs("Communicate").Groups("Write").Visible = True
            End If
        Next
        ' x is reset so that IsFirstInGroup again marks only the first document of this popup.
        x = 0
        For Each d As dtoDocumentLookup In ListOfMultipleWriteDocs
            x += 1
            KeyString = "UserDefined_" & LastMenuKey
            tl = New ButtonTool(KeyString)
            tl.SharedProps.Caption = Strings.Left(d.DocumentName, d.DocumentName.Length - 5) & " to " & ExtractPluralDesc
            ' This menu item stores the full caption, including ExtractPluralDesc, together with
            ' the document id.
            Me.m_htToolDynamicMenuItems.Add(KeyString, New CoreV4.DynamicMenuItem(DynamicMenuItem.DynamicMenuTypeEnum.WriteUserDocMulipleToCommRecord, d.DocumentName, ComInfoList(0), tl.SharedProps.Caption, d.ID))
            LastMenuKey += 1
            tl.SharedProps.DisplayStyle = ToolDisplayStyle.ImageAndText
            tl.SharedProps.AppearancesSmall.Appearance.Image = tlWrite.SharedProps.AppearancesSmall.Appearance.Image
            Me.tbRecordCardBase.Tools.Add(tl)
            tlWrite.Tools.Add(tl)
            CType(tlWrite.Tools(tl.Key).InstanceProps, Infragistics.Win.UltraWinToolbars.ToolInstanceProps).Visible = DefaultableBoolean.True
            CType(tlWrite.Tools(tl.Key).InstanceProps, Infragistics.Win.UltraWinToolbars.ToolInstanceProps).PreferredSizeOnRibbon = RibbonToolSize.Normal
            ' If the list is empty, no document gets a separator, and only the manage item below
            ' starts a group.
            CType(tlWrite.Tools(tl.Key).InstanceProps, Infragistics.Win.UltraWinToolbars.ToolInstanceProps).IsFirstInGroup = x = 1

        Next
        x += 1
        KeyString = "UserDefined_" & LastMenuKey
        tl = New ButtonTool(KeyString)
        tl.SharedProps.Caption = "Manage items in menu"
        Me.m_htToolDynamicMenuItems.Add(KeyString, New CoreV4.DynamicMenuItem(DynamicMenuItem.DynamicMenuTypeEnum.AddRemoveMenuItems, tl.SharedProps.Caption))
        LastMenuKey += 1
        tl.SharedProps.DisplayStyle = ToolDisplayStyle.ImageAndText
        tl.SharedProps.AppearancesSmall.Appearance.Image = tlWrite.SharedProps.AppearancesSmall.Appearance.Image
        Me.tbRecordCardBase.Tools.Add(tl)
        tlWrite.Tools.Add(tl)
        CType(tlWrite.Tools(tl.Key).InstanceProps, Infragistics.Win.UltraWinToolbars.ToolInstanceProps).Visible = DefaultableBoolean.True
        CType(tlWrite.Tools(tl.Key).InstanceProps, Infragistics.Win.UltraWinToolbars.ToolInstanceProps).PreferredSizeOnRibbon = RibbonToolSize.Normal
        ' As in the first popup, the manage entry is always separated from the items above it.
        CType(tlWrite.Tools(tl.Key).InstanceProps, Infragistics.Win.UltraWinToolbars.ToolInstanceProps).IsFirstInGroup = True


    End Sub


End Class
