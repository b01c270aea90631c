' Builds the console's navigation from an XML menu definition: explorer-bar groups and items,
' function entries for nested tabs, active-panel links, and ribbon tabs, groups and popup menus.
' Each level walks its element children and hands each one to the next decoder, matching attribute
' names without regard to case. Where a control with the same key already exists, it is reused. A
' new container is attached only after its children are decoded, and only if it ended up
' non-empty. Band items and their nested tabs register entries in
' CoreV4.Common.LoadedFunctionList, and active-panel items are kept only when their key is already
' in that list, so band decoding has to run before the active panel is decoded.
Imports System.Environment
Imports System.Windows.Forms.Application
Imports System.Xml

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars

Imports Tortenix
Imports Tortenix.CoreV4
Imports Tortenix.CoreV4.Common
Imports Tortenix.CoreV4.Collaboration.PluginDefinitions
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinExplorerBar
Imports Tortenix.CoreV4.Objects
Imports Tortenix.Manager.DataObject.Table

Partial Friend Class frmConsole
    Inherits Tortenix.CoreV4.frmBase

    ''' <summary>
    ''' Text and comment nodes are skipped, and each element child of the band root becomes one
    ''' explorer-bar group through DecodeBand.
    ''' </summary>
    Private Sub BuildBandMenu(tblUserGroupList As List(Of tblUserGroup), xml As XmlNode)

        For Each child As XmlNode In xml.ChildNodes
            If child.NodeType = XmlNodeType.Element Then
                Me.DecodeBand(tblUserGroupList, child)
            End If
        Next

    End Sub

    ''' <summary>
    ''' The element's name attribute goes into Key and, after FunctionName, becomes the group
    ''' caption, while its key attribute becomes the group key; a missing key attribute leaves the
    ''' group key empty.
    ''' </summary>
    Private Sub DecodeBand(tblUserGroupList As List(Of tblUserGroup), xml As XmlNode)

        Dim Key As String = ""
        Dim Name As String = ""
        Dim ItemAssembly As String = ""
        Dim ItemKey As String = ""

        For Each attributeItem As XmlAttribute In xml.Attributes
            Select Case attributeItem.Name.ToLower
                Case "name" : Key = attributeItem.Value
                Case "key" : ItemKey = attributeItem.Value
            End Select
        Next

        Dim ExplorerBar As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup

        ' A group already on the bar is reused, so items from a later element with the same key
        ' are appended to it instead of creating a second group.
        If Me.ActiveBar.Groups.Exists(ItemKey) Then
            ExplorerBar = Me.ActiveBar.Groups.Item(ItemKey)
        Else
            ExplorerBar = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
            ExplorerBar.Key = ItemKey
            ExplorerBar.Text = CoreV4.Common.PluginDefinition.FunctionName(Key)
        End If

        For Each child As XmlNode In xml.ChildNodes
            If child.NodeType = XmlNodeType.Element Then

                Me.DecodeBandItem(tblUserGroupList, ExplorerBar, child)

            End If
        Next

        ' A new group is added only if at least one item passed the product, rights and
        ' subscription checks, so a band whose items are all filtered out leaves no empty header.
        If Not Me.ActiveBar.Groups.Exists(ItemKey) Then
            If ExplorerBar.Items.Count <> 0 Then
                ExplorerBar.Settings.AllowDrag = Infragistics.Win.DefaultableBoolean.False
                Me.ActiveBar.Groups.Add(ExplorerBar)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Decodes one explorer-bar item. Its child elements are decoded first as tabs. Then, if the
    ''' products pass, the user's rights are looked up, and a visible item is added only when the
    ''' rights are non-zero, the plugin key is enabled and the subscriptions pass.
    ''' </summary>
    Private Sub DecodeBandItem(tblUserGroupList As List(Of tblUserGroup), ExplorerBar As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup, xml As XmlNode)

        Dim Name As String = ""
        Dim Key As String = ""
        Dim Link As String = ""
        Dim ProductKey As String = ""
        Dim Subscriptions As String = ""
        Dim Enabled As Boolean = True
        Dim Icon As String = ""
        Dim AccessRights As Integer

        For Each attributeItem As XmlAttribute In xml.Attributes
            Select Case attributeItem.Name.ToLower
                Case "name" : Name = attributeItem.Value
                Case "key" : Key = attributeItem.Value
                Case "products" : ProductKey = LCase(attributeItem.Value)
                Case "subscriptions" : Subscriptions = LCase(attributeItem.Value)
                Case "icon" : Icon = attributeItem.Value

            End Select
        Next

        ' Without an icon attribute, the item key names the image, and resources are looked up as
        ' that name plus 16 and 32; for example, key Orders gives Orders16 and Orders32.
        If Icon = "" Then Icon = Key

        Name = CoreV4.Common.PluginDefinition.FunctionName(Name)

        ' Nested elements are decoded whether or not this item passes its own checks, because
        ' DecodeTab applies its own product and subscription filters.
        For Each child As XmlNode In xml.ChildNodes
            If child.NodeType = XmlNodeType.Element Then

                Me.DecodeTab(tblUserGroupList, child)

            End If
        Next

        Try

            ' An item whose products are excluded gets no LoadedFunctionList entry at all, so
            ' DecodeActivePanelItem later drops any active-panel link to it.
            If CoreFunctions.IncludeItemWithThisProduct(ProductKey) Then

                Using usr As New User(ConnectionKey)

                    ' A rights value of zero is treated as no access further down.
                    AccessRights = usr.AccessRights(Key, tblUserGroupList)

                End Using

                If AccessRights <> 0 AndAlso CoreV4.Common.PluginDefinition.IsEnabled(Key) AndAlso Me.IncludeItemWithThisSubscription(Subscriptions) Then

                    Dim ItemKey As String = Key
                    ' Skipping a key already in the group avoids duplicate items when the same key
                    ' appears again.
                    If Not ExplorerBar.Items.Exists(ItemKey) Then
                        Dim ExplorerItem As New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem(ItemKey)
                        ExplorerItem.Text = Name
                        ExplorerItem.Settings.AppearancesLarge.Appearance.BackColorAlpha = Infragistics.Win.Alpha.Opaque
                        ExplorerItem.Settings.AppearancesSmall.Appearance.BackColorAlpha = Infragistics.Win.Alpha.Opaque

                        ExplorerBar.Items.Add(ExplorerItem)
                        ' GetObject returns Nothing for a missing resource name, which leaves the
                        ' item without an image.
                        ExplorerItem.Settings.AppearancesSmall.Appearance.Image = My.Resources.ResourceManager.GetObject(Icon & "16")
                        ExplorerItem.Settings.AppearancesLarge.Appearance.Image = My.Resources.ResourceManager.GetObject(Icon & "32")
                    End If

                    Enabled = True
                Else
                    Enabled = False
                End If
                ' Items that fail the rights, enabled or subscription checks are still registered,
                ' with Enabled False and their actual rights. The final False differs from the
                ' True that DecodeTab passes.
                CoreV4.Common.LoadedFunctionList.Add(Key, New CoreV4.FunctionInfo(Name, AccessRights, "RW", Icon, FunctionInfo.FunctionTypes.Form, Enabled, False))

            End If

        Catch ex As Exception

            ' Any exception in this block is shown to the user, and decoding continues with the
            ' next element.
            CoreV4.CoreFunctions.ShowErrorMessage(ex.Message, "DecodeBandItem")
        End Try

    End Sub


    ''' <summary>
    ''' Registers a nested tab as a function without any explorer-bar item. Unlike band items, a
    ''' failed subscription check means no entry is made at all. The icon stays empty because no
    ''' icon attribute is read here.
    ''' </summary>
    Private Sub DecodeTab(tblUserGroupList As List(Of tblUserGroup), xml As XmlNode)

        Dim Name As String = ""
        Dim Key As String = ""
        Dim Link As String = ""
        Dim ProductKey As String = ""
        Dim Subscriptions As String = ""
        Dim Enabled As Boolean = True
        Dim Icon As String = ""
        Dim AccessRights As Integer

        For Each attributeItem As XmlAttribute In xml.Attributes
            Select Case attributeItem.Name.ToLower
                Case "name" : Name = attributeItem.Value
                Case "key" : Key = attributeItem.Value
                Case "products" : ProductKey = LCase(attributeItem.Value)
                Case "subscriptions" : Subscriptions = LCase(attributeItem.Value)
            End Select
        Next

        ' Both filters must pass before anything is registered; an empty subscriptions value
        ' always passes.
        If CoreFunctions.IncludeItemWithThisProduct(ProductKey) Then
            If Me.IncludeItemWithThisSubscription(Subscriptions) Then

                Name = CoreV4.Common.PluginDefinition.FunctionName(Name)

                Try

                    Using usr As New User(ConnectionKey)
                        AccessRights = usr.AccessRights(Key, tblUserGroupList)
                    End Using

                    ' Zero rights or a disabled plugin key still produce an entry, only with
                    ' Enabled False.
                    If AccessRights <> 0 AndAlso CoreV4.Common.PluginDefinition.IsEnabled(Key) Then
                        CoreV4.Common.LoadedFunctionList.Add(Key, New CoreV4.FunctionInfo(Name, AccessRights, "RW", Icon, FunctionInfo.FunctionTypes.Form, True, True))
                    Else
                        CoreV4.Common.LoadedFunctionList.Add(Key, New CoreV4.FunctionInfo(Name, AccessRights, "RW", Icon, FunctionInfo.FunctionTypes.Form, False, True))
                    End If

                Catch ex As Exception

                    CoreV4.CoreFunctions.ShowErrorMessage(ex.Message, "DecodeBandItem")
                End Try

            End If

        End If

    End Sub


    ''' <summary>
    ''' Each element child of the active-panel root is one band, decoded by DecodeActivePanelBand.
    ''' </summary>
    Private Sub DecodeActivePanel(tblUserGroupList As List(Of tblUserGroup), xml As XmlNode)

        For Each child As XmlNode In xml.ChildNodes
            If child.NodeType = XmlNodeType.Element Then

                Me.DecodeActivePanelBand(tblUserGroupList, child)

            End If
        Next

    End Sub

    ''' <summary>
    ''' The band key is read first and passed to every item of the band; a band without a key
    ''' attribute passes an empty key.
    ''' </summary>
    Private Sub DecodeActivePanelBand(tblUserGroupList As List(Of tblUserGroup), xml As XmlNode)

        Dim Key As String = ""

        For Each attributeItem As XmlAttribute In xml.Attributes
            Select Case attributeItem.Name.ToLower
                Case "key" : Key = attributeItem.Value
            End Select
        Next

        For Each child As XmlNode In xml.ChildNodes
            If child.NodeType = XmlNodeType.Element Then

                Me.DecodeActivePanelItem(tblUserGroupList, Key, child)

            End If
        Next

    End Sub


    ''' <summary>
    ''' Builds one ActivePanelItem from the key, link and desc attributes and appends it to
    ''' ActivePanelItemList.
    ''' </summary>
    Private Sub DecodeActivePanelItem(tblUserGroupList As List(Of tblUserGroup), ActiveBandKey As String, xml As XmlNode)

        Dim ItemKey As String = ""
        Dim Link As String = ""
        Dim Desc As String = ""

        For Each attributeItem As XmlAttribute In xml.Attributes
            Select Case attributeItem.Name.ToLower
                Case "key" : ItemKey = attributeItem.Value

                    ' A key that the band and tab decoders did not register discards the whole
                    ' item. An element with no key attribute skips this check and is added with an
                    ' empty key.
                    If Not CoreV4.Common.LoadedFunctionList.ContainsKey(ItemKey) Then
                        Exit Sub
                    End If

                Case "link" : Link = attributeItem.Value
                Case "desc" : Desc = attributeItem.Value
            End Select
        Next

        Me.ActivePanelItemList.Add(New ActivePanelItem(ActiveBandKey, ItemKey, Link, Desc))

    End Sub

    ''' <summary>
    ''' Decides whether a comma-separated subscription list admits an item: an empty list admits it,
    ''' and otherwise at least one entry must be satisfied by the current customer.
    ''' </summary>
    Public Function IncludeItemWithThisSubscription(Subscriptions As String) As Boolean

        Dim Include As Boolean = True

        If Subscriptions <> "" Then
            Include = False
            ' Only crmlicence is recognised, and entries are compared untrimmed. For example,
            ' crmlicence,reports admits the item when the customer has a CRM licence, while
            ' reports alone, or a space before crmlicence, never does.
            For Each SubscriptionItem As String In Subscriptions.Split(","c)
                Select Case SubscriptionItem.ToLower
                    Case "crmlicence"
                        If CoreV4.Common.CurrentCustomer.CRMLicence Then
                            Include = True
                            Exit For
                        End If

                End Select
            Next
        End If

        Return Include

    End Function

    ''' <summary>
    ''' Each element child of the ribbon root is a tab, decoded by DecodeRibbonTabs.
    ''' </summary>
    Private Sub DecodeRibbon(tblUserGroupList As List(Of tblUserGroup), xml As XmlNode)

        For Each child As XmlNode In xml.ChildNodes
            If child.NodeType = XmlNodeType.Element Then

                Me.DecodeRibbonTabs(tblUserGroupList, child)

            End If
        Next

        Dim cTab As New RibbonTab("RibbonTabUser", "User Menu")
        If cTab.Groups.Count <> 0 Then
            Me.MenuDockingManager.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {cTab})
        End If

    End Sub

    ''' <summary>
    ''' The name attribute becomes the FunctionName caption and the key attribute becomes the tab
    ''' key; an existing tab with that key is reused and receives the groups.
    ''' </summary>
    Private Sub DecodeRibbonTabs(tblUserGroupList As List(Of tblUserGroup), xml As XmlNode)

        Dim Name As String = ""
        Dim Key As String = ""
        Dim TabKey As String = ""
        Dim ItemAssembly As String = ""

        For Each attributeItem As XmlAttribute In xml.Attributes
            Select Case attributeItem.Name.ToLower
                Case "name" : Name = attributeItem.Value
                Case "key" : Key = attributeItem.Value
                Case "itemassembly" : ItemAssembly = attributeItem.Value
            End Select
        Next
        Name = CoreV4.Common.PluginDefinition.FunctionName(Name)
        TabKey = Key

        Dim cTab As RibbonTab
        If Me.MenuDockingManager.Ribbon.Tabs.Exists(TabKey) Then
            cTab = Me.MenuDockingManager.Ribbon.Tabs.Item(TabKey)
        Else
            cTab = New RibbonTab(TabKey, Name)
        End If

        For Each child As XmlNode In xml.ChildNodes
            If child.NodeType = XmlNodeType.Element Then

                Me.DecodeRibbonGroups(tblUserGroupList, cTab, child)

            End If
        Next

        ' The tab is only attached here, so Exists still reports false for a tab created above.
        ' Such a tab is added to the non-inherited tabs only if at least one group survived.
        If Not Me.MenuDockingManager.Ribbon.Tabs.Exists(TabKey) Then
            If cTab.Groups.Count <> 0 Then
                Me.MenuDockingManager.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {cTab})
            End If
        End If

    End Sub

    Private Sub DecodeRibbonGroups(tblUserGroupList As List(Of tblUserGroup), RibbonTab As Infragistics.Win.UltraWinToolbars.RibbonTab, xml As XmlNode)

        Dim Name As String = ""
        Dim Key As String = ""
        Dim GroupKey As String = ""
        Dim ItemAssembly As String = ""

        For Each attributeItem As XmlAttribute In xml.Attributes
            Select Case attributeItem.Name.ToLower
                Case "name" : Name = attributeItem.Value
                Case "key" : Key = attributeItem.Value
                Case "itemassembly" : ItemAssembly = attributeItem.Value
            End Select
        Next
        GroupKey = Key

        Name = CoreV4.Common.PluginDefinition.FunctionName(Name)

        Dim cGroup As RibbonGroup = Nothing
        ' A group already on the tab with this key is reused, and the new tools are added to it.
        If RibbonTab.Groups.Exists(GroupKey) Then
            cGroup = RibbonTab.Groups.Item(GroupKey)
        Else
            cGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup(GroupKey, Name)
        End If

        For Each child As XmlNode In xml.ChildNodes
            If child.NodeType = XmlNodeType.Element Then

                ' Child elements are dispatched by name without regard to case: item elements
                ' become tools, menu elements become popup menus, and any other element is
                ' ignored.
                Select Case child.Name.ToLower
                    Case "item" : Me.DecodeRibbonGroupItems(tblUserGroupList, cGroup, child)
                    Case "menu" : Me.DecodeRibbonGroupMenus(tblUserGroupList, cGroup, child)
                End Select

            End If
        Next

        ' A new group is attached to the tab only when it received at least one tool.
        If Not RibbonTab.Groups.Exists(GroupKey) Then
            If cGroup.Tools.Count <> 0 Then
                RibbonTab.Groups.Add(cGroup)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Builds a popup menu tool for a menu element and places it in the group. The size attribute
    ''' selects Large for large, Normal for any other value, and Default when it is absent.
    ''' </summary>
    Private Sub DecodeRibbonGroupMenus(tblUserGroupList As List(Of tblUserGroup), RibbonGroup As Infragistics.Win.UltraWinToolbars.RibbonGroup, xml As XmlNode)

        Dim Name As String = ""
        Dim ActionKey As String = ""
        Dim ContainerKey As String = ""
        Dim IsEnabled As Boolean
        Dim SeperatorBooleanString As String
        Dim Seperator As Boolean
        Dim MenuKey As String = ""
        Dim SizeString As String = ""
        Dim ToolSize As RibbonToolSize = RibbonToolSize.Default
        Dim Icon As String = ""

        Try

            For Each attributeItem As XmlAttribute In xml.Attributes
                Select Case attributeItem.Name.ToLower
                    Case "name" : Name = attributeItem.Value

                    Case "key"
                        ActionKey = attributeItem.Value
                        ' A disabled plugin key abandons the whole menu, including its child
                        ' items, as soon as the key attribute is read.
                        If Not CoreV4.Common.PluginDefinition.IsEnabled(ActionKey) Then
                            Exit Sub
                        End If

                    Case "seperator"
                        SeperatorBooleanString = LCase(attributeItem.Value)
                        If SeperatorBooleanString = "yes" Then
                            Seperator = True
                        Else
                            Seperator = False
                        End If

                    Case "size" : SizeString = attributeItem.Value
                        If LCase(SizeString) = "large" Then
                            ToolSize = RibbonToolSize.Large
                        Else
                            ToolSize = RibbonToolSize.Normal
                        End If

                    Case "icon" : Icon = attributeItem.Value
                End Select
            Next

            If Icon = "" Then Icon = ActionKey

            ContainerKey = ActionKey

            Name = CoreV4.Common.PluginDefinition.FunctionName(Name)

            Dim cMenu As PopupMenuTool
            ' The menu tool is registered once in the manager's root Tools collection. A later
            ' menu with the same key reuses that tool and keeps its original caption and images.
            If Me.MenuDockingManager.Tools.Exists(ContainerKey) Then
                cMenu = Me.MenuDockingManager.Tools.Item(ContainerKey)
            Else

                Dim AppearenceSmall As New Infragistics.Win.Appearance
                Dim AppearenceLarge As New Infragistics.Win.Appearance

                cMenu = New PopupMenuTool(ContainerKey)
                cMenu.SharedProps.Caption = Name
                cMenu.SharedProps.DisplayStyle = ToolDisplayStyle.ImageAndText
                AppearenceSmall.Image = My.Resources.ResourceManager.GetObject(Icon & "16")
                AppearenceLarge.Image = My.Resources.ResourceManager.GetObject(Icon & "32")
                cMenu.SharedProps.AppearancesLarge.Appearance = AppearenceLarge
                cMenu.SharedProps.AppearancesSmall.Appearance = AppearenceSmall

                Me.MenuDockingManager.Tools.Add(cMenu)

            End If

            For Each child As XmlNode In xml.ChildNodes

                If child.NodeType = XmlNodeType.Element Then

                    Me.DecodeRibbonGroupItems(tblUserGroupList, cMenu, child)

                End If
            Next

            ' The group gets an instance of the menu only if it does not already hold one and the
            ' menu has tools, so a new but empty menu stays in the root Tools collection without
            ' being shown. The preferred size is set on the group's instance rather than on the
            ' shared tool.
            If Not RibbonGroup.Tools.Exists(cMenu.Key) Then
                If cMenu.Tools.Count <> 0 Then
                    RibbonGroup.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {cMenu})
                    RibbonGroup.Tools.Item(ContainerKey).InstanceProps.PreferredSizeOnRibbon = ToolSize
                End If
            End If

        Catch ex As Exception

            ' Any exception is shown to the user, and this menu element is abandoned from that
            ' point on while the rest of the ribbon decoding continues.
            CoreV4.CoreFunctions.ShowErrorMessage(ex.Message, "Console")

        End Try

    End Sub

End Class
