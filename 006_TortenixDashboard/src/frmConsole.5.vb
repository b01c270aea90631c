' Builds the console's ribbon menu from a folder tree of definition files, making one recursive
' call per folder depth. Folders at depth 1 become ribbon tabs, depth 2 folders become groups on
' those tabs, depth 3 folders become popup menus in a group, and deeper folders become nested
' popups. Files ending .lblx, .rptx, .ltrx or .defx become buttons on the container for their
' depth. All tools live in the shared MenuDockingManager.Tools collection, keyed by folder path or
' by container key plus file name. Existence checks let a repeated load reuse registered tabs,
' groups, popups and buttons instead of creating them again.
Imports Tortenix.CoreV4.CoreFunctions
Imports Infragistics.Win.UltraWinToolbars

Partial Friend Class frmConsole
  Inherits Tortenix.CoreV4.frmBase

  ''' <summary>
  ''' Level says what ParentDirInfo's subfolders become. Only the parent argument that matches the
  ''' level is read: ParentRibbonTab at 2, ParentRibbonGroup at 3 and ParentMenuTool above 3; the
  ''' caller passes Nothing for the others. A Level below 1 matches no branch in either loop, so
  ''' nothing is added. Subfolders are handled before files, so nested popups are placed ahead of
  ''' this folder's own buttons.
  ''' </summary>
  Private Sub LoadMenuFromDefinitions(ByVal InsightType As String,
                                      ByVal Level As Integer,
                                      ByVal ParentDirInfo As IO.DirectoryInfo,
                                      ByVal ParentRibbonTab As RibbonTab,
                                      ByVal ParentRibbonGroup As RibbonGroup,
                                      ByVal ParentMenuTool As PopupMenuTool)
    For Each DirInfo As IO.DirectoryInfo In ParentDirInfo.GetDirectories
      ' Folders whose names start with __Record are skipped along with everything beneath them.
      ' Mid on a name shorter than 8 characters returns the whole name, so short names pass
      ' without error.
      If Mid(DirInfo.Name, 1, 8) <> "__Record" Then
        Try
          Select Case Level
            Case 1
              ' A tab keyed by the folder name is reused and keeps its position, so a repeated
              ' load fills that tab rather than adding a second one.
              If MenuDockingManager.Ribbon.Tabs.Exists(DirInfo.Name) Then
                Dim tab As RibbonTab = MenuDockingManager.Ribbon.Tabs(DirInfo.Name)
                LoadMenuFromDefinitions(InsightType, Level + 1, DirInfo, tab, Nothing, Nothing)
              Else
                Dim tab As RibbonTab = New RibbonTab(DirInfo.Name, DirInfo.Name)
                ' The new tab is added through NonInheritedRibbonTabs; after that it is reachable
                ' through Ribbon.Tabs by its key, which the repositioning below relies on.
                MenuDockingManager.Ribbon.NonInheritedRibbonTabs.AddRange(New RibbonTab() {tab})
                LoadMenuFromDefinitions(InsightType, Level + 1, DirInfo, tab, Nothing, Nothing)
                ' The count acts as a Boolean here, so any nonzero count means the subtree
                ' produced at least one group and the tab moves before the tab keyed Help. A tab
                ' whose subtree added no groups is removed, so no blank tab is left behind.
                If tab.Groups.Count Then
                  MenuDockingManager.Ribbon.Tabs(tab.Key).Reposition(MenuDockingManager.Ribbon.Tabs("Help"), Infragistics.Win.RelativePosition.Before)
                Else
                  MenuDockingManager.Ribbon.Tabs.Remove(tab.Key)
                End If
              End If
            Case 2
              ' Groups are keyed by the folder's full path rather than its name, so same-named
              ' folders under different tabs get distinct keys while the caption stays the bare
              ' folder name.
              If ParentRibbonTab.Groups.Exists(DirInfo.FullName) Then
                Dim group As RibbonGroup = ParentRibbonTab.Groups(DirInfo.FullName)
                LoadMenuFromDefinitions(InsightType, Level + 1, DirInfo, Nothing, group, Nothing)
              Else
                Dim group As RibbonGroup = New RibbonGroup(DirInfo.FullName, DirInfo.Name)
                ParentRibbonTab.Groups.Add(group)
                LoadMenuFromDefinitions(InsightType, Level + 1, DirInfo, Nothing, group, Nothing)
                ' A new group that is still empty after recursion is removed. A reused group is
                ' left in place even if it is empty.
                If group.Tools.Count = 0 Then
                  ParentRibbonTab.Groups.Remove(group.Key)
                End If
              End If
            Case 3
              Dim PopTool As PopupMenuTool

              ' Popups are looked up manager-wide by full folder path. An existing one is filled
              ' again and keeps its caption and images.
              If MenuDockingManager.Tools.Exists(DirInfo.FullName) Then
                PopTool = MenuDockingManager.Tools(DirInfo.FullName)
                LoadMenuFromDefinitions(InsightType, Level + 1, DirInfo, Nothing, Nothing, PopTool)
              Else
                ' A new popup is not registered here. Its first child, handled by the recursive
                ' call's Level > 3 branches, adds it to MenuDockingManager.Tools before attaching
                ' anything to it. Caption and images are set only if the popup actually received
                ' children.
                PopTool = New PopupMenuTool(DirInfo.FullName)
                LoadMenuFromDefinitions(InsightType, Level + 1, DirInfo, Nothing, Nothing, PopTool)
                If PopTool.Tools.Count Then
                  PopTool.SharedProps.Caption = DirInfo.Name
                  PopTool.SharedProps.DisplayStyle = ToolDisplayStyle.ImageOnlyOnRibbon
                  PopTool.SharedProps.AppearancesLarge.Appearance.Image = ilFunctionsBig.Images("Menu")
                  PopTool.SharedProps.AppearancesSmall.Appearance.Image = ilFunctionsSmall.Images("Menu")
                End If
              End If
              ' Only popups with children go into the group, and the Exists check keeps a reused
              ' popup from being added twice. Adding by key works because a popup with children
              ' was registered by its first child.
              If PopTool.Tools.Count Then
                If Not ParentRibbonGroup.Tools.Exists(PopTool.Key) Then
                  ParentRibbonGroup.Tools.AddTool(PopTool.Key)
                End If
              End If

            ' Deeper folders follow the depth-3 pattern, but the new popup is attached to the
            ' parent popup instead of a ribbon group.
            Case Is > 3
              Dim PopTool As PopupMenuTool

              If MenuDockingManager.Tools.Exists(DirInfo.FullName) Then
                PopTool = MenuDockingManager.Tools(DirInfo.FullName)
                LoadMenuFromDefinitions(InsightType, Level + 1, DirInfo, Nothing, Nothing, PopTool)
              Else
                ' The parent popup is registered before the child is built, so the level above can
                ' later place the parent by key. This happens whether or not this subfolder ends
                ' up with children.
                If MenuDockingManager.Tools.Exists(ParentMenuTool.Key) = False Then
                  MenuDockingManager.Tools.Add(ParentMenuTool)
                End If
                PopTool = New PopupMenuTool(DirInfo.FullName)
                LoadMenuFromDefinitions(InsightType, Level + 1, DirInfo, Nothing, Nothing, PopTool)
                If PopTool.Tools.Count Then
                  PopTool.SharedProps.Caption = DirInfo.Name
                  PopTool.SharedProps.DisplayStyle = ToolDisplayStyle.ImageOnlyOnRibbon
                  PopTool.SharedProps.AppearancesLarge.Appearance.Image = ilFunctionsBig.Images("Menu")
                  PopTool.SharedProps.AppearancesSmall.Appearance.Image = ilFunctionsSmall.Images("Menu")
                End If
              End If
              ' The child popup joins its parent only when it has children and is not already
              ' there.
              If PopTool.Tools.Count Then
                If Not ParentMenuTool.Tools.Exists(PopTool.Key) Then
                  ParentMenuTool.Tools.AddTool(PopTool.Key)
                End If
              End If
          End Select
        Catch ex As Exception
          ' Any failure reports the folder and ends this call, which skips the remaining
          ' subfolders and all files at this level. The calling level then carries on with its own
          ' count checks and siblings.
          ShowErrorMessage("Problem Loading Insight Definitions into menu when loading Folder " & DirInfo.FullName & " - " & ex.Message, "Load Menu")
          Exit Sub
        End Try
      End If
    Next
    ' Each file becomes a button whose key joins the container's key, a double slash and the file
    ' name. For example, group key Sales\Monthly with file Budget.rptx gives
    ' Sales\Monthly//Budget.rptx.
    For Each fiInsight As IO.FileInfo In ParentDirInfo.GetFiles
      Try
        Dim strTool, strDisplayName As String
        strDisplayName = ""
        ' Matching is case-insensitive through ToLower. Files with any other extension fall to
        ' Case Else and add nothing.
        Select Case fiInsight.Extension.ToLower
          Case ".lblx"
            ' The last five characters (the dot and the four-letter extension) are dropped to form
            ' the caption. Budget.lblx has 11 characters, so the first 6 remain: Budget.
            strDisplayName = Mid(fiInsight.Name, 1, fiInsight.Name.Length - 5)
            Select Case Level
              Case 1
                Dim Tab As RibbonTab = MenuDockingManager.Ribbon.Tabs("Home")
                Dim group As RibbonGroup
                ' Files directly in the root folder go onto the Home tab. A group keyed
                ' Home/InsightDocuments is reused if present; otherwise a group keyed Home/ plus
                ' InsightType, captioned InsightType, is created and added.
                If Tab.Groups.Exists("Home/InsightDocuments") Then
                  group = Tab.Groups("Home/InsightDocuments")
                Else
                  group = New RibbonGroup("Home/" & InsightType, InsightType)
                  Tab.Groups.Add(group)
                End If
                strTool = group.Key & "//" & fiInsight.Name
                ' The button is built and registered only once per key, but the group gets the key
                ' added on every call that reaches this line.
                If MenuDockingManager.Tools.Exists(strTool) = False Then
                  Dim toolCompose As New ButtonTool(strTool)
                  toolCompose.SharedProps.Caption = strDisplayName
                  ' At level 1, buttons of every file type use the Report image.
                  toolCompose.SharedProps.AppearancesLarge.Appearance.Image = ilFunctionsBig.Images("Report")
                  toolCompose.SharedProps.AppearancesSmall.Appearance.Image = ilFunctionsSmall.Images("Report")
                  toolCompose.SharedProps.Tag = fiInsight.FullName
                  MenuDockingManager.Tools.Add(toolCompose)
                End If
                group.Tools.AddTool(strTool)
              Case 2
                Dim group As RibbonGroup
                ' A file directly in a tab folder goes into that tab's InsightDocuments group if
                ' one exists. Otherwise it goes into a group keyed by the tab key, a slash and
                ' InsightType; with tab Sales and InsightType T, the key is Sales/T.
                If ParentRibbonTab.Groups.Exists(ParentRibbonTab.Key & "/InsightDocuments") Then
                  group = ParentRibbonTab.Groups(ParentRibbonTab.Key & "/InsightDocuments")
                Else
                  group = New RibbonGroup(ParentRibbonTab.Key & "/" & InsightType, InsightType)
                  ParentRibbonTab.Groups.Add(group)
                End If
                strTool = group.Key & "//" & fiInsight.Name
                If MenuDockingManager.Tools.Exists(strTool) = False Then
                  Dim toolCompose As New ButtonTool(strTool)
                  toolCompose.SharedProps.Caption = strDisplayName
                  ' From level 2 down, .lblx buttons use the Label image.
                  toolCompose.SharedProps.AppearancesLarge.Appearance.Image = ilFunctionsBig.Images("Label")
                  toolCompose.SharedProps.AppearancesSmall.Appearance.Image = ilFunctionsSmall.Images("Label")
                  toolCompose.SharedProps.Tag = fiInsight.FullName
                  MenuDockingManager.Tools.Add(toolCompose)
                End If
                group.Tools.AddTool(strTool)
              Case 3
                ' Files in a group folder go straight into that group, keyed under the group's
                ' full-path key.
                strTool = ParentRibbonGroup.Key & "//" & fiInsight.Name
                If MenuDockingManager.Tools.Exists(strTool) = False Then
                  Dim toolCompose As New ButtonTool(strTool)
                  toolCompose.SharedProps.Caption = strDisplayName
                  toolCompose.SharedProps.AppearancesLarge.Appearance.Image = ilFunctionsBig.Images("Label")
                  toolCompose.SharedProps.AppearancesSmall.Appearance.Image = ilFunctionsSmall.Images("Label")
                  toolCompose.SharedProps.Tag = fiInsight.FullName
                  MenuDockingManager.Tools.Add(toolCompose)
                End If
                ParentRibbonGroup.Tools.AddTool(strTool)
              Case Is > 3
                ' The containing popup is registered here if needed, because popups at depth 3 and
                ' below are not registered when they are created. The level above can then place
                ' the popup by key once this file has given it a child.
                If MenuDockingManager.Tools.Exists(ParentMenuTool.Key) = False Then
                  MenuDockingManager.Tools.Add(ParentMenuTool)
                End If
                strTool = ParentMenuTool.Key & "//" & fiInsight.Name
                If MenuDockingManager.Tools.Exists(strTool) = False Then
                  Dim toolCompose As New ButtonTool(strTool)
                  toolCompose.SharedProps.Caption = strDisplayName
                  toolCompose.SharedProps.AppearancesLarge.Appearance.Image = ilFunctionsBig.Images("Label")
                  toolCompose.SharedProps.AppearancesSmall.Appearance.Image = ilFunctionsSmall.Images("Label")
                  toolCompose.SharedProps.Tag = fiInsight.FullName
                  MenuDockingManager.Tools.Add(toolCompose)
                End If
                ParentMenuTool.Tools.AddTool(strTool)
            End Select
          ' .rptx files are placed like .lblx files but use the Report image at every level.
          Case ".rptx"
            strDisplayName = Mid(fiInsight.Name, 1, fiInsight.Name.Length - 5)
            Select Case Level
              Case 1
                Dim Tab As RibbonTab = MenuDockingManager.Ribbon.Tabs("Home")
                Dim group As RibbonGroup
                If Tab.Groups.Exists("Home/InsightDocuments") Then
                  group = Tab.Groups("Home/InsightDocuments")
                Else
                  group = New RibbonGroup("Home/" & InsightType, InsightType)
                  Tab.Groups.Add(group)
                End If
                strTool = group.Key & "//" & fiInsight.Name
                If MenuDockingManager.Tools.Exists(strTool) = False Then
                  Dim toolCompose As New ButtonTool(strTool)
                  toolCompose.SharedProps.Caption = strDisplayName
                  toolCompose.SharedProps.AppearancesLarge.Appearance.Image = ilFunctionsBig.Images("Report")
                  toolCompose.SharedProps.AppearancesSmall.Appearance.Image = ilFunctionsSmall.Images("Report")
                  toolCompose.SharedProps.Tag = fiInsight.FullName
                  MenuDockingManager.Tools.Add(toolCompose)
                End If
                group.Tools.AddTool(strTool)
              Case 2
                Dim group As RibbonGroup
                If ParentRibbonTab.Groups.Exists(ParentRibbonTab.Key & "/InsightDocuments") Then
                  group = ParentRibbonTab.Groups(ParentRibbonTab.Key & "/InsightDocuments")
                Else
                  group = New RibbonGroup(ParentRibbonTab.Key & "/" & InsightType, InsightType)
                  ParentRibbonTab.Groups.Add(group)
                End If
                strTool = group.Key & "//" & fiInsight.Name
                If MenuDockingManager.Tools.Exists(strTool) = False Then
                  Dim toolCompose As New ButtonTool(strTool)
                  toolCompose.SharedProps.Caption = strDisplayName
                  toolCompose.SharedProps.AppearancesLarge.Appearance.Image = ilFunctionsBig.Images("Report")
                  toolCompose.SharedProps.AppearancesSmall.Appearance.Image = ilFunctionsSmall.Images("Report")
                  toolCompose.SharedProps.Tag = fiInsight.FullName
                  MenuDockingManager.Tools.Add(toolCompose)
                  ' In this branch the button joins the group only when it is first created, so an
                  ' already registered key is not attached again.
                  group.Tools.AddTool(toolCompose.Key)
                End If
              Case 3
                strTool = ParentRibbonGroup.Key & "//" & fiInsight.Name
                If MenuDockingManager.Tools.Exists(strTool) = False Then
                  Dim toolCompose As New ButtonTool(strTool)
                  toolCompose.SharedProps.Caption = strDisplayName
                  toolCompose.SharedProps.AppearancesLarge.Appearance.Image = ilFunctionsBig.Images("Report")
                  toolCompose.SharedProps.AppearancesSmall.Appearance.Image = ilFunctionsSmall.Images("Report")
                  toolCompose.SharedProps.Tag = fiInsight.FullName
                  MenuDockingManager.Tools.Add(toolCompose)
                End If
                ParentRibbonGroup.Tools.AddTool(strTool)
              Case Is > 3
                If MenuDockingManager.Tools.Exists(ParentMenuTool.Key) = False Then
                  MenuDockingManager.Tools.Add(ParentMenuTool)
                End If
                strTool = ParentMenuTool.Key & "//" & fiInsight.Name
                If MenuDockingManager.Tools.Exists(strTool) = False Then
                  Dim toolCompose As New ButtonTool(strTool)
                  toolCompose.SharedProps.Caption = strDisplayName
                  toolCompose.SharedProps.AppearancesLarge.Appearance.Image = ilFunctionsBig.Images("Report")
                  toolCompose.SharedProps.AppearancesSmall.Appearance.Image = ilFunctionsSmall.Images("Report")
                  toolCompose.SharedProps.Tag = fiInsight.FullName
                  MenuDockingManager.Tools.Add(toolCompose)
                End If
                ParentMenuTool.Tools.AddTool(strTool)
            End Select
          ' .ltrx files use the Report image at level 1 and the Letter image below it.
          Case ".ltrx"
            strDisplayName = Mid(fiInsight.Name, 1, fiInsight.Name.Length - 5)
            Select Case Level
              Case 1
                Dim Tab As RibbonTab = MenuDockingManager.Ribbon.Tabs("Home")
                Dim group As RibbonGroup
                If Tab.Groups.Exists("Home/InsightDocuments") Then
                  group = Tab.Groups("Home/InsightDocuments")
                Else
                  group = New RibbonGroup("Home/" & InsightType, InsightType)
                  Tab.Groups.Add(group)
                End If
                strTool = group.Key & "//" & fiInsight.Name
                If MenuDockingManager.Tools.Exists(strTool) = False Then
                  Dim toolCompose As New ButtonTool(strTool)
                  toolCompose.SharedProps.Caption = strDisplayName
                  toolCompose.SharedProps.AppearancesLarge.Appearance.Image = ilFunctionsBig.Images("Report")
                  toolCompose.SharedProps.AppearancesSmall.Appearance.Image = ilFunctionsSmall.Images("Report")
                  toolCompose.SharedProps.Tag = fiInsight.FullName
                  MenuDockingManager.Tools.Add(toolCompose)
                End If
                group.Tools.AddTool(strTool)
              Case 2
                Dim group As RibbonGroup
                If ParentRibbonTab.Groups.Exists(ParentRibbonTab.Key & "/InsightDocuments") Then
                  group = ParentRibbonTab.Groups(ParentRibbonTab.Key & "/InsightDocuments")
                Else
                  group = New RibbonGroup(ParentRibbonTab.Key & "/" & InsightType, InsightType)
                  ParentRibbonTab.Groups.Add(group)
                End If
                strTool = group.Key & "//" & fiInsight.Name
                If MenuDockingManager.Tools.Exists(strTool) = False Then
                  Dim toolCompose As New ButtonTool(strTool)
                  toolCompose.SharedProps.Caption = strDisplayName
                  toolCompose.SharedProps.AppearancesLarge.Appearance.Image = ilFunctionsBig.Images("Letter")
                  toolCompose.SharedProps.AppearancesSmall.Appearance.Image = ilFunctionsSmall.Images("Letter")
                  toolCompose.SharedProps.Tag = fiInsight.FullName
                  MenuDockingManager.Tools.Add(toolCompose)
                End If
                group.Tools.AddTool(strTool)
              Case 3
                strTool = ParentRibbonGroup.Key & "//" & fiInsight.Name
                If MenuDockingManager.Tools.Exists(strTool) = False Then
                  Dim toolCompose As New ButtonTool(strTool)
                  toolCompose.SharedProps.Caption = strDisplayName
                  toolCompose.SharedProps.AppearancesLarge.Appearance.Image = ilFunctionsBig.Images("Letter")
                  toolCompose.SharedProps.AppearancesSmall.Appearance.Image = ilFunctionsSmall.Images("Letter")
                  toolCompose.SharedProps.Tag = fiInsight.FullName
                  MenuDockingManager.Tools.Add(toolCompose)
                End If
                ParentRibbonGroup.Tools.AddTool(strTool)
              Case Is > 3
                If MenuDockingManager.Tools.Exists(ParentMenuTool.Key) = False Then
                  MenuDockingManager.Tools.Add(ParentMenuTool)
                End If
                strTool = ParentMenuTool.Key & "//" & fiInsight.Name
                If MenuDockingManager.Tools.Exists(strTool) = False Then
                  Dim toolCompose As New ButtonTool(strTool)
                  toolCompose.SharedProps.Caption = strDisplayName
                  toolCompose.SharedProps.AppearancesLarge.Appearance.Image = ilFunctionsBig.Images("Letter")
                  toolCompose.SharedProps.AppearancesSmall.Appearance.Image = ilFunctionsSmall.Images("Letter")
                  toolCompose.SharedProps.Tag = fiInsight.FullName
                  MenuDockingManager.Tools.Add(toolCompose)
                End If
                ParentMenuTool.Tools.AddTool(strTool)
            End Select

          ' .defx files go into InsightQueries groups instead of InsightDocuments groups, and use
          ' the Query image below level 1.
          Case ".defx"
            strDisplayName = Mid(fiInsight.Name, 1, fiInsight.Name.Length - 5)
            Select Case Level
              Case 1
                Dim Tab As RibbonTab = MenuDockingManager.Ribbon.Tabs("Home")
                Dim group As RibbonGroup
                If Tab.Groups.Exists("Home/InsightQueries") Then
                  group = Tab.Groups("Home/InsightQueries")
                Else
                  group = New RibbonGroup("Home/" & InsightType, InsightType)
                  Tab.Groups.Add(group)
                End If
                strTool = group.Key & "//" & fiInsight.Name
                If MenuDockingManager.Tools.Exists(strTool) = False Then
                  Dim toolCompose As New ButtonTool(strTool)
                  toolCompose.SharedProps.Caption = strDisplayName
                  toolCompose.SharedProps.AppearancesLarge.Appearance.Image = ilFunctionsBig.Images("Report")
                  toolCompose.SharedProps.AppearancesSmall.Appearance.Image = ilFunctionsSmall.Images("Report")
                  toolCompose.SharedProps.Tag = fiInsight.FullName
                  MenuDockingManager.Tools.Add(toolCompose)
                  ' As in the .rptx level-2 branch, the button joins the group only when it is
                  ' first created.
                  group.Tools.AddTool(toolCompose.Key)
                End If
              Case 2
                Dim group As RibbonGroup
                If ParentRibbonTab.Groups.Exists(ParentRibbonTab.Key & "/InsightQueries") Then
                  group = ParentRibbonTab.Groups(ParentRibbonTab.Key & "/InsightQueries")
                Else
                  group = New RibbonGroup(ParentRibbonTab.Key & "/" & InsightType, InsightType)
                  ParentRibbonTab.Groups.Add(group)
                End If
                strTool = group.Key & "//" & fiInsight.Name
                If MenuDockingManager.Tools.Exists(strTool) = False Then
                  Dim toolCompose As New ButtonTool(strTool)
                  toolCompose.SharedProps.Caption = strDisplayName
                  toolCompose.SharedProps.AppearancesLarge.Appearance.Image = ilFunctionsBig.Images("Query")
                  toolCompose.SharedProps.AppearancesSmall.Appearance.Image = ilFunctionsSmall.Images("Query")
                  toolCompose.SharedProps.Tag = fiInsight.FullName
                  MenuDockingManager.Tools.Add(toolCompose)
                End If
                group.Tools.AddTool(strTool)
              Case 3
                strTool = ParentRibbonGroup.Key & "//" & fiInsight.Name
                If MenuDockingManager.Tools.Exists(strTool) = False Then
                  Dim toolCompose As New ButtonTool(strTool)
                  toolCompose.SharedProps.Caption = strDisplayName
                  toolCompose.SharedProps.AppearancesLarge.Appearance.Image = ilFunctionsBig.Images("Query")
                  toolCompose.SharedProps.AppearancesSmall.Appearance.Image = ilFunctionsSmall.Images("Query")
                  toolCompose.SharedProps.Tag = fiInsight.FullName
                  MenuDockingManager.Tools.Add(toolCompose)
                End If
                ParentRibbonGroup.Tools.AddTool(strTool)
              Case Is > 3
                If MenuDockingManager.Tools.Exists(ParentMenuTool.Key) = False Then
                  MenuDockingManager.Tools.Add(ParentMenuTool)
                End If
                strTool = ParentMenuTool.Key & "//" & fiInsight.Name
                If MenuDockingManager.Tools.Exists(strTool) = False Then
                  Dim toolCompose As New ButtonTool(strTool)
                  toolCompose.SharedProps.Caption = strDisplayName
                  toolCompose.SharedProps.AppearancesLarge.Appearance.Image = ilFunctionsBig.Images("Query")
                  toolCompose.SharedProps.AppearancesSmall.Appearance.Image = ilFunctionsSmall.Images("Query")
                  toolCompose.SharedProps.Tag = fiInsight.FullName
                  MenuDockingManager.Tools.Add(toolCompose)
                End If
                ParentMenuTool.Tools.AddTool(strTool)
            End Select
          Case Else
        End Select
      Catch ex As Exception
        ' A failing file reports its path and ends this call, so later files in the same folder
        ' are not loaded. Subfolders were already handled by the loop above.
        ShowErrorMessage("Problem Loading Insight Definition " & fiInsight.FullName & " into menu - " & ex.Message, "Load Menu")
        Exit Sub
      End Try
    Next

  End Sub

End Class
