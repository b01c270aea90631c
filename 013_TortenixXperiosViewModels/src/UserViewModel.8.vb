' When the card switches into Find mode, a permission tree is built from the menu and published
' through UserGroupRightViewItems. BuildRightsListAsync walks three levels of the menu stack and
' fetches the right rows for each listed user group through UserGroupRightProxy. It merges those
' rows into one UserGroupRightNode per menu key, OR-ing read, write and execute across groups. A
' node is kept only if it holds some right or a kept child, so the tree shows only what the user
' can reach. ViewModeChanged starts the build without awaiting it, so UserGroupRightViewItems is
' replaced later, after the mode change has returned.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class UserViewModel
	Inherits RecordCardBaseViewModel(Of UserModel)
	Implements IContactTypeViewModel
	Implements IActivityClientViewModel

	''' <summary>
	''' Members are numbered from zero in the order listed, Detail being 0 and NonWorkingTime 3, so
	''' reordering them changes those values.
	''' </summary>
	Public Enum TabIndexEnum
		Detail
		UserGroups
		Signature
		NonWorkingTime
	End Enum

   Public Overrides Sub ViewModeChanged()
     ' The rights tree is rebuilt on each switch into Find; other modes leave the last tree in
     ' place.
     If ViewMode = ViewModeEnum.Find Then
       ' The task is not awaited, so this method returns before the build finishes, and the
       ' build's reply, including a failed lookup, is not examined here.
       Task.Run(
         Async Function()
           Await BuildRightsListAsync()
         End Function)
     End If
     ' The child collection gets the new mode before the base class handles the change.
     UserRightViewModelCollection.ViewMode = ViewMode
     MyBase.ViewModeChanged()
   End Sub

   ''' <summary>
   ''' Returns the last lookup reply: either the first unsuccessful one, which stops the build and
   ''' leaves UserGroupRightViewItems unchanged, or the reply for the final group and menu. With no
   ''' matching menu items or no listed groups, no lookup runs, the freshly constructed reply is
   ''' returned, and the items become an empty list.
   ''' </summary>
   Public Async Function BuildRightsListAsync() As task(of ServerReplyContext)
     Dim lkGroupreply As New ServerLKModelListReplyContext(Of LKUserGroupRightModel)
     ' Top-level nodes collected across all groups; a node is looked up here by menu key before a
     ' new one is made, so later groups update it rather than duplicate it.
     Dim UserGroupRightNodes As New List(Of UserGroupRightNode)

     ' Only top-level items of type Menu or Action are walked, in ItemPosition then ItemName
     ' order; their children and grandchildren are walked whatever their type.
     For Each mainMenu In MenuManager.MenuStack.ChildItems.
                                      Where(Function(x) x.ItemType = MenuCommandType.Menu OrElse x.ItemType = MenuCommandType.Action) _
                                    .OrderBy(Function(X) X.ItemPosition).ThenBy(Function(X) X.ItemName)

       For Each userRight In UserRightViewModelCollection.VmFilteredList
         Using groupRightProxy As New UserGroupRightProxy
           ' The rows are fetched again for each top-level menu, so a user in two groups with five
           ' top-level items causes ten lookups.
           lkGroupreply = Await groupRightProxy.UserGroupRightLookupByUserGroupAsync(userRight.UserGroup)
           If lkGroupreply.Success Then
             ' FirstOrDefault takes the first row for this key if the group has several; Nothing
             ' means the group has no row for it.
             Dim userGroupRight As LKUserGroupRightModel = lkGroupreply.ModelList.Where(Function(x) x.FunctionKey = mainMenu.ItemKey).FirstOrDefault
             Dim groupRightNode As UserGroupRightNode = UserGroupRightNodes.Where(Function(x) x.MenuKey = mainMenu.ItemKey).FirstOrDefault
             If groupRightNode Is Nothing Then
               groupRightNode = New UserGroupRightNode With
                                               {
                                                .MenuName = mainMenu.ItemName,
                                                 .MenuKey = mainMenu.ItemKey,
                                                 .MenuItemType = mainMenu.ItemType
                                               }
             End If

             If userGroupRight Is Nothing Then
               ' A group with this all-ones identifier and no row for a key gets default rights by
               ' item type: read and write on record cards, and execute on utilities, dashboards,
               ' reports, tasks, actions and assistance. Other types, such as Menu, get none.
               If userRight.UserGroup = Guid.Parse("ffffffff-ffff-ffff-ffff-ffffffffffff") Then
                 If mainMenu.ItemType = MenuCommandType.RecordCard OrElse mainMenu.ItemType = MenuCommandType.SingleRecordCard Then
                   groupRightNode.ReadAccess = True
                   groupRightNode.WriteAccess = True
                 ElseIf mainMenu.ItemType = MenuCommandType.Utility OrElse mainMenu.ItemType = MenuCommandType.Dashboard OrElse mainMenu.ItemType = MenuCommandType.Report OrElse mainMenu.ItemType = MenuCommandType.Tasks OrElse mainMenu.ItemType = MenuCommandType.Action OrElse mainMenu.ItemType = MenuCommandType.Assistance Then
                   groupRightNode.ExecuteAccess = True
                 End If
               End If
             Else
               ' These flags are combined across groups, so a right granted by any group with a
               ' row for this key is kept.
               groupRightNode.ReadAccess = groupRightNode.ReadAccess OrElse userGroupRight.ReadAccess
               groupRightNode.WriteAccess = groupRightNode.WriteAccess OrElse userGroupRight.WriteAccess
               groupRightNode.ExecuteAccess = groupRightNode.ExecuteAccess OrElse userGroupRight.ExecuteAccess
             End If

             For Each subMenu In mainMenu.ChildItems.OrderBy(Function(x) x.ItemPosition).ThenBy(Function(x) x.ItemName)
               Dim userSubGroupRight As LKUserGroupRightModel = lkGroupreply.ModelList.Where(Function(x) x.FunctionKey = subMenu.ItemKey).FirstOrDefault
               ' Only the parent's kept children are searched, so a child not kept for an earlier
               ' group is rebuilt from scratch; nothing is lost because that child held no rights.
               Dim userSubGroupRightNode As UserGroupRightNode = groupRightNode.ChildNodes.Where(Function(x) x.MenuKey = subMenu.ItemKey).FirstOrDefault
               If userSubGroupRightNode Is Nothing Then
                 userSubGroupRightNode = New UserGroupRightNode With
                                                 {
                                .MenuName = subMenu.ItemName,
                                .MenuKey = subMenu.ItemKey,
                                .MenuItemType = subMenu.ItemType
                 }
               End If

               If userSubGroupRight Is Nothing Then
                 If userRight.UserGroup = Guid.Parse("ffffffff-ffff-ffff-ffff-ffffffffffff") Then
                   If subMenu.ItemType = MenuCommandType.RecordCard OrElse subMenu.ItemType = MenuCommandType.SingleRecordCard Then
                     userSubGroupRightNode.ReadAccess = True
                     userSubGroupRightNode.WriteAccess = True
                   ElseIf subMenu.ItemType = MenuCommandType.Utility OrElse subMenu.ItemType = MenuCommandType.Dashboard OrElse subMenu.ItemType = MenuCommandType.Report OrElse subMenu.ItemType = MenuCommandType.Tasks OrElse subMenu.ItemType = MenuCommandType.Action OrElse subMenu.ItemType = MenuCommandType.Assistance Then
                     userSubGroupRightNode.ExecuteAccess = True
                   End If
                 End If
               Else
                 ' For example, one group granting only read and another only write leave this
                 ' child with both.
                 userSubGroupRightNode.ReadAccess = userSubGroupRightNode.ReadAccess OrElse userSubGroupRight.ReadAccess
                 userSubGroupRightNode.WriteAccess = userSubGroupRightNode.WriteAccess OrElse userSubGroupRight.WriteAccess
                 userSubGroupRightNode.ExecuteAccess = userSubGroupRightNode.ExecuteAccess OrElse userSubGroupRight.ExecuteAccess
               End If

               For Each subsubMenu In subMenu.ChildItems.OrderBy(Function(x) x.ItemPosition).ThenBy(Function(x) x.ItemName)
                 Dim userSubSubGroupRight As LKUserGroupRightModel = lkGroupreply.ModelList.Where(Function(x) x.FunctionKey = subsubMenu.ItemKey).FirstOrDefault
                 Dim userSubSubGroupRightNode As UserGroupRightNode = userSubGroupRightNode.ChildNodes.Where(Function(x) x.MenuKey = subsubMenu.ItemKey).FirstOrDefault

                 If userSubSubGroupRightNode Is Nothing Then
                   userSubSubGroupRightNode = New UserGroupRightNode With
                                                 {
                                .MenuName = subsubMenu.ItemName,
                                .MenuKey = subsubMenu.ItemKey,
                                .MenuItemType = subsubMenu.ItemType
                 }
                 End If

                 If userSubSubGroupRight Is Nothing Then
                   If userRight.UserGroup = Guid.Parse("ffffffff-ffff-ffff-ffff-ffffffffffff") Then
                     If subsubMenu.ItemType = MenuCommandType.RecordCard OrElse subsubMenu.ItemType = MenuCommandType.SingleRecordCard Then
                       userSubSubGroupRightNode.ReadAccess = True
                       userSubSubGroupRightNode.WriteAccess = True
                     ElseIf subsubMenu.ItemType = MenuCommandType.Utility OrElse subsubMenu.ItemType = MenuCommandType.Dashboard OrElse subsubMenu.ItemType = MenuCommandType.Report OrElse subsubMenu.ItemType = MenuCommandType.Tasks OrElse subsubMenu.ItemType = MenuCommandType.Action OrElse subsubMenu.ItemType = MenuCommandType.Assistance Then
                       userSubSubGroupRightNode.ExecuteAccess = True
                     End If
                   End If
                 Else
                   userSubSubGroupRightNode.ReadAccess = userSubSubGroupRightNode.ReadAccess OrElse userSubSubGroupRight.ReadAccess
                   userSubSubGroupRightNode.WriteAccess = userSubSubGroupRightNode.WriteAccess OrElse userSubSubGroupRight.WriteAccess
                   userSubSubGroupRightNode.ExecuteAccess = userSubSubGroupRightNode.ExecuteAccess OrElse userSubSubGroupRight.ExecuteAccess
                 End If
                 ' A grandchild is attached only if it holds some right; Contains stops a node
                 ' already attached for an earlier group from being added twice.
                 If (userSubSubGroupRightNode.ExecuteAccess OrElse userSubSubGroupRightNode.ReadAccess OrElse userSubSubGroupRightNode.WriteAccess) Then
                   If Not userSubGroupRightNode.ChildNodes.Contains(userSubSubGroupRightNode) Then
                     userSubGroupRightNode.ChildNodes.Add(userSubSubGroupRightNode)
                   End If
                 End If
               Next

               ' A child is kept if it holds a right itself or has a kept grandchild, so a node
               ' without rights can still appear as the path to one below it. Children are
               ' appended when first kept, so if an earlier group grants only the second child and
               ' a later group grants the first, the second comes first.
               If (userSubGroupRightNode.ChildNodes.Count > 0 OrElse userSubGroupRightNode.ExecuteAccess OrElse userSubGroupRightNode.ReadAccess OrElse userSubGroupRightNode.WriteAccess) Then
                 If Not groupRightNode.ChildNodes.Contains(userSubGroupRightNode) Then
                   groupRightNode.ChildNodes.Add(userSubGroupRightNode)
                 End If
               End If
             Next
             ' The same rule applies at the top level, where top-level nodes enter the list in
             ' menu order because the outer loop runs over menus.
             If (groupRightNode.ChildNodes.Count > 0 OrElse groupRightNode.ExecuteAccess OrElse groupRightNode.ReadAccess OrElse groupRightNode.WriteAccess) Then
               If Not UserGroupRightNodes.Contains(groupRightNode) Then
                 UserGroupRightNodes.Add(groupRightNode)
               End If
             End If
           Else
             ' Returning here discards the partial tree, and nodes already built are not
             ' published.
             Return lkGroupreply
           End If
         End Using
       Next

     Next
     ' The whole list is replaced in one assignment once every menu and group has been processed.
     UserGroupRightViewItems = UserGroupRightNodes
     Return lkGroupreply
   End Function

End Class
