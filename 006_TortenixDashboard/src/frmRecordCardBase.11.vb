' Builds two Word mail-merge popup menus in the "Word" group of the "Communicate" ribbon tab: one
' for merging a single record and one for merging a selection of records. Each menu gets a button
' for every qualifying CommunicationInfo entry, then one per user-defined document, then a "Manage
' items in menu" button. Every button key is registered in m_htToolDynamicMenuItems with a
' DynamicMenuItem that records which merge it stands for and its source data. The shared
' LastMenuKey counter is advanced after each key is built, so keys stay distinct across both menus
' and across calls.
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Infragistics.Win.UltraWinToolbars

Partial Public Class frmRecordCardBase
    Inherits Tortenix.CoreV4.frmBase

#Region "Private variable"


#End Region

    ''' <summary>
    ''' ToolCnt is ByRef and rises only for CommunicationInfo buttons, not for user-defined document
    ''' or manage buttons, so the caller gets a running total of those. ComInfoList(0) is read for
    ''' each user-defined document, so the list must hold at least one entry whenever either
    ''' document list is non-empty.
    ''' </summary>
    Private Sub BuildWordMenus(ByVal ComInfoList As List(Of CommunicationInfo), ByRef ToolCnt As Integer, ByVal ListOfSingleWordDocs As List(Of dtoDocumentLookup), ByVal ListOfMultipleWordDocs As List(Of dtoDocumentLookup), ByVal ExtractSingleDesc As String, ByVal ExtractPluralDesc As String)
        Dim stbWord As Infragistics.Win.UltraWinToolbars.ButtonTool = Nothing, stbWordParent As Infragistics.Win.UltraWinToolbars.PopupMenuTool = Nothing
        Dim skey As String = ""
        '--------------------------------------------------------------
        'WORD MAIL MERGE
        stbWordParent = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Word_" & CStr(LastMenuKey))
        LastMenuKey += 1
        stbWordParent.SharedProps.DisplayStyle = ToolDisplayStyle.ImageAndText
        stbWordParent.SharedProps.AppearancesSmall.Appearance.Image = My.Resources.Word16
        stbWordParent.SharedProps.AppearancesLarge.Appearance.Image = My.Resources.Word32
        stbWordParent.SharedProps.Caption = "Mail Merge"
        ' A tool is added to the toolbar manager's Tools collection before it is placed in a
        ' ribbon group or menu, and the same order is kept for every button below.
        Me.tbRecordCardBase.Tools.Add(stbWordParent)
        ' add to ribbon
        Me.tbRecordCardBase.Ribbon.Tabs.Item("Communicate").Groups.Item("Word").Tools.Add(stbWordParent)
        ' The size is set on the ribbon-group instance rather than SharedProps, so it affects only
        ' this placement of the popup.
        Me.tbRecordCardBase.Ribbon.Tabs.Item("Communicate").Groups.Item("Word").Tools.Item(stbWordParent.Key).InstanceProps.PreferredSizeOnRibbon = RibbonToolSize.Large

        '-----------------------------------------------------------------------
        For Each comInf As CommunicationInfo In ComInfoList
            ' Entries marked Extract or Both qualify for the single-record menu; MultipleExtract
            ' entries are left for the selection menu further down.
            If (comInf.MenuTypeSelection = CommunicationInfo.MenuTypeSelectionEnum.Extract Or comInf.MenuTypeSelection = CommunicationInfo.MenuTypeSelectionEnum.Both) Then
                ' An entry with an empty AddressLine1 adds no button, but it still makes the tab
                ' and group visible below, because those lines sit outside this check.
                If comInf.AddressLine1 <> "" Then
                    ToolCnt += 1
                    skey = "Word_" & CStr(LastMenuKey)
                    stbWord = New Infragistics.Win.UltraWinToolbars.ButtonTool(skey)
                    LastMenuKey += 1
                    stbWord.SharedProps.Caption = (comInf.Description) & " Mail Merge"
                    ' The DynamicMenuItem stored under the key is what ties a click on this button
                    ' back to its CommunicationInfo.
                    m_htToolDynamicMenuItems.Add(skey, New DynamicMenuItem(DynamicMenuItem.DynamicMenuTypeEnum.CommunicationMailMergeSingle, comInf, ""))
                    stbWord.SharedProps.DisplayStyle = ToolDisplayStyle.ImageAndText
                    stbWord.SharedProps.AppearancesSmall.Appearance.Image = My.Resources.Word16
                    stbWord.SharedProps.AppearancesLarge.Appearance.Image = My.Resources.Word32
                    Me.tbRecordCardBase.Tools.Add(stbWord)
                    stbWordParent.Tools.Add(stbWord)
                    stbWordParent.Tools.Item(stbWord.Key).InstanceProps.Visible = Infragistics.Win.DefaultableBoolean.True
                    stbWordParent.Tools.Item(stbWord.Key).InstanceProps.PreferredSizeOnRibbon = RibbonToolSize.Normal
                End If
                ' Showing the tab and group here keeps them hidden unless at least one entry
                ' matches the menu type.
                Me.tbRecordCardBase.Ribbon.Tabs.Item("Communicate").Visible = True
                Me.tbRecordCardBase.Ribbon.Tabs.Item("Communicate").Groups.Item("Word").Visible = True
            End If
        Next

        'Add User defined Word documents
        Dim intCount As Integer = 0
        For Each stWordDoc As dtoDocumentLookup In ListOfSingleWordDocs
            intCount += 1
            skey = "UserDefined_" & CStr(LastMenuKey)
            stbWord = New Infragistics.Win.UltraWinToolbars.ButtonTool(skey)
            ' Strings.Left drops the last five characters of the file name, e.g. "Letter.docx"
            ' becomes "Letter", giving "Letter to " plus ExtractSingleDesc. Names shorter than
            ' five characters make the length negative, which Strings.Left rejects.
            stbWord.SharedProps.Caption = Strings.Left(stWordDoc.DocumentName, stWordDoc.DocumentName.Length - 5) & " to " & ExtractSingleDesc ' was strings
            ' The stored caption here stops at "to ", while the menu caption also carries
            ' ExtractSingleDesc.
            m_htToolDynamicMenuItems.Add(skey, New DynamicMenuItem(DynamicMenuItem.DynamicMenuTypeEnum.CommunicationMailMergeSingleOther, stWordDoc.DocumentName, ComInfoList(0), Strings.Left(stWordDoc.DocumentName, stWordDoc.DocumentName.Length - 5) & " to ", stWordDoc.ID))
            LastMenuKey += 1
            stbWord.SharedProps.DisplayStyle = ToolDisplayStyle.ImageAndText
            ' User-defined buttons copy only the parent's small image and get no large image.
            stbWord.SharedProps.AppearancesSmall.Appearance.Image = stbWordParent.SharedProps.AppearancesSmall.Appearance.Image
            Me.tbRecordCardBase.Tools.Add(stbWord)
            stbWordParent.Tools.Add(stbWord)
            stbWordParent.Tools.Item(stbWord.Key).InstanceProps.Visible = Infragistics.Win.DefaultableBoolean.True
            stbWordParent.Tools.Item(stbWord.Key).InstanceProps.PreferredSizeOnRibbon = RibbonToolSize.Normal
            ' Only the first user-defined document starts a new group, which draws a separator
            ' between the communication buttons and the documents. With two documents, the first
            ' is marked and the second is not.
            If intCount = 1 Then
                stbWordParent.Tools.Item(stbWord.Key).InstanceProps.IsFirstInGroup = True
            Else
                stbWordParent.Tools.Item(stbWord.Key).InstanceProps.IsFirstInGroup = False
            End If
        Next

        intCount += 1
        skey = "Word_" & CStr(LastMenuKey)
        stbWord = New Infragistics.Win.UltraWinToolbars.ButtonTool(skey)
        stbWord.SharedProps.Caption = ("Manage items in menu")
        ' This button carries only its caption; its DynamicMenuItem has the ManageItemInRibbonMenu
        ' type and holds no communication data.
        m_htToolDynamicMenuItems.Add(skey, New DynamicMenuItem(DynamicMenuItem.DynamicMenuTypeEnum.ManageItemInRibbonMenu, stbWord.SharedProps.Caption))
        LastMenuKey += 1
        stbWord.SharedProps.DisplayStyle = ToolDisplayStyle.ImageAndText
        stbWord.SharedProps.AppearancesSmall.Appearance.Image = stbWordParent.SharedProps.AppearancesSmall.Appearance.Image
        Me.tbRecordCardBase.Tools.Add(stbWord)
        stbWordParent.Tools.Add(stbWord)
        stbWordParent.Tools.Item(stbWord.Key).InstanceProps.Visible = Infragistics.Win.DefaultableBoolean.True
        stbWordParent.Tools.Item(stbWord.Key).InstanceProps.PreferredSizeOnRibbon = RibbonToolSize.Normal
        ' Marking the manage button as first in group separates it from the document list above
        ' it.
        stbWordParent.Tools.Item(stbWord.Key).InstanceProps.IsFirstInGroup = True
        '--------------------------------------------------------------


        'Second Parent creation
        stbWordParent = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Word_" & CStr(LastMenuKey))
        LastMenuKey += 1
        stbWordParent.SharedProps.DisplayStyle = ToolDisplayStyle.ImageAndText
        stbWordParent.SharedProps.AppearancesSmall.Appearance.Image = My.Resources.WordMergeSelection16
        stbWordParent.SharedProps.AppearancesLarge.Appearance.Image = My.Resources.WordMergeSelection32
        stbWordParent.SharedProps.Caption = "Selection Mail Merge"
        Me.tbRecordCardBase.Tools.Add(stbWordParent)
        ' add to ribbon
        Me.tbRecordCardBase.Ribbon.Tabs.Item("Communicate").Groups.Item("Word").Tools.Add(stbWordParent)
        Me.tbRecordCardBase.Ribbon.Tabs.Item("Communicate").Groups.Item("Word").Tools.Item(stbWordParent.Key).InstanceProps.PreferredSizeOnRibbon = RibbonToolSize.Large
        '--------------------------------------------------------------
        For Each comInf As CommunicationInfo In ComInfoList
            ' This loop mirrors the single-record one but keeps MultipleExtract and Both entries.
            If (comInf.MenuTypeSelection = CommunicationInfo.MenuTypeSelectionEnum.MultipleExtract Or comInf.MenuTypeSelection = CommunicationInfo.MenuTypeSelectionEnum.Both) Then
                If comInf.AddressLine1 <> "" Then
                    ToolCnt += 1
                    skey = "Word_" & CStr(LastMenuKey)
                    stbWord = New Infragistics.Win.UltraWinToolbars.ButtonTool(skey)
                    LastMenuKey += 1
                    ' The caption pluralises by appending "s", so a Description of "Client" gives
                    ' "Selection of Clients".
                    stbWord.SharedProps.Caption = ("Selection of " & comInf.Description & "s")
                    m_htToolDynamicMenuItems.Add(skey, New DynamicMenuItem(DynamicMenuItem.DynamicMenuTypeEnum.CommunicationMailMergeMultiple, comInf, stbWord.SharedProps.Caption))
                    stbWord.SharedProps.DisplayStyle = ToolDisplayStyle.ImageAndText
                    stbWord.SharedProps.AppearancesSmall.Appearance.Image = My.Resources.WordMergeSelection16
                    stbWord.SharedProps.AppearancesLarge.Appearance.Image = My.Resources.WordMergeSelection32
                    Me.tbRecordCardBase.Tools.Add(stbWord)
                    stbWordParent.Tools.Add(stbWord)
                    stbWordParent.Tools.Item(stbWord.Key).InstanceProps.Visible = Infragistics.Win.DefaultableBoolean.True
                    stbWordParent.Tools.Item(stbWord.Key).InstanceProps.PreferredSizeOnRibbon = RibbonToolSize.Normal
                End If
                Me.tbRecordCardBase.Ribbon.Tabs.Item("Communicate").Visible = True
                Me.tbRecordCardBase.Ribbon.Tabs.Item("Communicate").Groups.Item("Word").Visible = True

            End If
        Next

        'Add User defined Word documents
        intCount = 0
        For Each stWordDoc As dtoDocumentLookup In ListOfMultipleWordDocs
            intCount += 1
            skey = "UserDefined_" & CStr(LastMenuKey)
            stbWord = New Infragistics.Win.UltraWinToolbars.ButtonTool(skey)
            stbWord.SharedProps.Caption = Strings.Left(stWordDoc.DocumentName, stWordDoc.DocumentName.Length - 5) & " to " & ExtractPluralDesc 'was strings
            ' Unlike the single-record case, the full menu caption, including ExtractPluralDesc,
            ' is stored with the item.
            m_htToolDynamicMenuItems.Add(skey, New DynamicMenuItem(DynamicMenuItem.DynamicMenuTypeEnum.CommunicationMailMergeMultipleOther, stWordDoc.DocumentName, ComInfoList(0), stbWord.SharedProps.Caption, stWordDoc.ID))
            LastMenuKey += 1
            stbWord.SharedProps.DisplayStyle = ToolDisplayStyle.ImageAndText
            stbWord.SharedProps.AppearancesSmall.Appearance.Image = stbWordParent.SharedProps.AppearancesSmall.Appearance.Image
            Me.tbRecordCardBase.Tools.Add(stbWord)
            stbWordParent.Tools.Add(stbWord)
            stbWordParent.Tools.Item(stbWord.Key).InstanceProps.Visible = Infragistics.Win.DefaultableBoolean.True
            stbWordParent.Tools.Item(stbWord.Key).InstanceProps.PreferredSizeOnRibbon = RibbonToolSize.Normal
            If intCount = 1 Then
                stbWordParent.Tools.Item(stbWord.Key).InstanceProps.IsFirstInGroup = True
            Else
                stbWordParent.Tools.Item(stbWord.Key).InstanceProps.IsFirstInGroup = False
            End If
        Next

        intCount += 1
        ' This key uses the "UserDefined_" prefix, while the first manage button used "Word_".
        ' Uniqueness still rests on LastMenuKey alone.
        skey = "UserDefined_" & CStr(LastMenuKey)
        stbWord = New Infragistics.Win.UltraWinToolbars.ButtonTool(skey)
        stbWord.SharedProps.Caption = ("Manage items in menu")
        m_htToolDynamicMenuItems.Add(skey, New DynamicMenuItem(DynamicMenuItem.DynamicMenuTypeEnum.ManageItemInRibbonMenu, stbWord.SharedProps.Caption))
        LastMenuKey += 1
        stbWord.SharedProps.DisplayStyle = ToolDisplayStyle.ImageAndText
        stbWord.SharedProps.AppearancesSmall.Appearance.Image = stbWordParent.SharedProps.AppearancesSmall.Appearance.Image
        Me.tbRecordCardBase.Tools.Add(stbWord)
        stbWordParent.Tools.Add(stbWord)
        stbWordParent.Tools.Item(stbWord.Key).InstanceProps.Visible = Infragistics.Win.DefaultableBoolean.True
        stbWordParent.Tools.Item(stbWord.Key).InstanceProps.PreferredSizeOnRibbon = RibbonToolSize.Normal
        ' As in the first menu, the manage button sits after a separator below the user-defined
        ' selection documents.
        stbWordParent.Tools.Item(stbWord.Key).InstanceProps.IsFirstInGroup = True
        '--------------------------------------------------------------

    End Sub


End Class
