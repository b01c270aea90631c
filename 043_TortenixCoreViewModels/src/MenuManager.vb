Imports System.IO
Imports System.Reflection

''' <summary>
''' Holds the program's menu, read from the Menu.xml resource that each program embeds beside its
''' console view model, and the signed-in user's rights on its entries.
''' Menu.xml holds a root element with nested MenuItem elements; each attribute of a MenuItem
''' element sets the MenuItem property of the same name (ItemKey, ItemName, FullDesc, ItemType,
''' ItemClass, ItemParam, ItemIconName, ItemLicence, ItemPosition, ItemSize, ItemPath,
''' IncludeInMenu, AlwaysDisplay).
''' </summary>
Public Class MenuManager

  ''' <summary>
  ''' The root entry; its ChildItems are the main menu. Nothing until LoadMenu has succeeded.
  ''' </summary>
  Public Shared Property MenuStack As MenuItem

  ''' <summary>
  ''' The assembly whose Menu.xml was loaded; the entries' view models are looked for there first.
  ''' </summary>
  Public Shared Property MenuAssembly As Assembly

  ''' <summary>
  ''' An administrator may open and change every entry, whatever UserFunctionRights holds.
  ''' </summary>
  Public Shared Property UserIsAnAdministrator As Boolean

  ''' <summary>
  ''' Function key to the user's right on it: 2 for write, plus 1 for read or execute.
  ''' </summary>
  Public Shared Property UserFunctionRights As New Hashtable

  Private Shared MenuItemsByKey As New Dictionary(Of String, MenuItem)

  Public Shared Function LoadMenu(MenuStream As Stream, MenuAssembly As Assembly) As ServerReplyContext
    Dim Reply As New ServerReplyContext
    Try
      If MenuStream Is Nothing Then
        Reply.SetError("Load Menu", "The menu resource Menu.xml is missing from " & MenuAssembly.GetName.Name)
        Return Reply
      End If
      Dim MenuDocument As XDocument = XDocument.Load(MenuStream)
      Dim Root As New MenuItem
      Dim ItemsByKey As New Dictionary(Of String, MenuItem)
      AddChildItems(Root, MenuDocument.Root, ItemsByKey)
      MenuItemsByKey = ItemsByKey
      MenuManager.MenuAssembly = MenuAssembly
      MenuStack = Root
    Catch ex As Exception
      Reply.SetError("Load Menu", ex, "LoadMenu")
    End Try
    Return Reply
  End Function

  Private Shared Sub AddChildItems(ParentItem As MenuItem, ParentElement As XElement, ItemsByKey As Dictionary(Of String, MenuItem))
    For Each ItemElement In ParentElement.Elements("MenuItem")
      Dim NewItem As New MenuItem
      For Each ItemAttribute In ItemElement.Attributes
        Dim ItemProperty As PropertyInfo = GetType(MenuItem).GetProperty(ItemAttribute.Name.LocalName)
        If ItemProperty Is Nothing OrElse Not ItemProperty.CanWrite Then
          Continue For
        End If
        If ItemProperty.PropertyType.IsEnum Then
          ItemProperty.SetValue(NewItem, [Enum].Parse(ItemProperty.PropertyType, ItemAttribute.Value, True))
        Else
          ItemProperty.SetValue(NewItem, Convert.ChangeType(ItemAttribute.Value, ItemProperty.PropertyType, Globalization.CultureInfo.InvariantCulture))
        End If
      Next
      ParentItem.ChildItems.Add(NewItem)
      If Not ItemsByKey.ContainsKey(NewItem.ItemKey) Then
        ItemsByKey.Add(NewItem.ItemKey, NewItem)
      End If
      AddChildItems(NewItem, ItemElement, ItemsByKey)
    Next
  End Sub

  ''' <summary>
  ''' The entry with this key at any depth of the menu; Nothing when no entry has it.
  ''' </summary>
  Public Shared Function GetMenuItem(ItemKey As String) As MenuItem
    Dim FoundItem As MenuItem = Nothing
    If ItemKey IsNot Nothing Then
      MenuItemsByKey.TryGetValue(ItemKey, FoundItem)
    End If
    Return FoundItem
  End Function

  Private Shared Function GetUserFunctionRight(FunctionKey As String) As Integer
    If UserFunctionRights Is Nothing OrElse FunctionKey Is Nothing OrElse Not UserFunctionRights.ContainsKey(FunctionKey) Then
      Return 0
    End If
    Return CInt(UserFunctionRights(FunctionKey))
  End Function

  ''' <summary>
  ''' The user may open the entry: any right on it, or on one of the entries under it.
  ''' </summary>
  Public Shared Function CanAccess(Item As MenuItem) As Boolean
    Return UserIsAnAdministrator OrElse GetUserFunctionRight(Item.ItemKey) > 0 OrElse Item.IsFunctionHasAllowedChildren
  End Function

  Public Shared Function CanWrite(Item As MenuItem) As Boolean
    Return UserIsAnAdministrator OrElse (GetUserFunctionRight(Item.ItemKey) And 2) = 2
  End Function

  Public Shared Function CanReadOrExecute(FunctionKey As String) As Boolean
    Return UserIsAnAdministrator OrElse (GetUserFunctionRight(FunctionKey) And 1) = 1
  End Function

End Class
