' Manages designer-defined custom tabs and fields: it builds new tab and field records with
' defaults, loads a function's tabs, saves edits and fetches a generated script through the
' inherited WCF Client. When ConnectorSharedData's live flag is off, loading goes through a shared
' UserTab cache. On a miss, the service's tab list is flattened into lookup objects and cached,
' and each call then rebuilds tracked entity objects for the requested function. Saving sends the
' list, resets tracking, drops deleted tabs from the bound list and invalidates that cache, so the
' next load refetches.
Imports Tortenix.DataObject.Models
Imports Tortenix.DataObject

Public Class UserField
    Inherits Tortenix.CoreV4.DashboardWCFClientBase(Of Tortenix.IDataAccess.IUserField)

    Public Sub New(ByVal ConnectionKey As ConnectionContext)

        MyBase.New(ConnectionKey)

    End Sub

    Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
        Return New System.ServiceModel.EndpointAddress(CoreV4.DashboardCloudService.getEndpointAddress("UserField", "Dashboard"))
    End Function

    ''' <summary>
    ''' Builds an unsaved field with a fresh Guid and fixed default geometry: 100 wide and 21 high,
    ''' placed 150 from the left and 100 from the top.
    ''' </summary>
    Public Function GetNewUserField(ByVal FunctionKey As String, ByVal UserTabID As Guid) As tblUserField

        Dim t_Item As New tblUserField

        With t_Item
            .UserField = Guid.NewGuid
            .UserTab = UserTabID
            .Label = "Label"
            .DataType = 0
            .PositionTop = 100
            .PositionLeft = 150
            .Width = 100
            .Height = 21
            .MultiLine = False
            .MaxCharacters = 0
            .MinValue = 0
            .MaxValue = 0
        End With

        Return t_Item

    End Function

    ''' <summary>
    ''' Picks the first free name among Tab_1, Tab_2 and so on, compared without case, and sets it
    ''' as both key and label. It then adds the tab to the caller's list and returns it. Example:
    ''' with Tab_1 and tab_2 present, the loop tries 1 and 2, finds both taken, and names the new
    ''' tab Tab_3.
    ''' </summary>
    Public Function GetNewUserTab(ByVal tblUserTabs As ComponentModel.BindingList(Of tblUserTab), ByVal FunctionKey As String, ByVal PerminantDesignerTab As Boolean) As tblUserTab

        Dim t_Tab As New tblUserTab

        With t_Tab
            .UserTab = Guid.NewGuid
            .FunctionKey = FunctionKey
        End With

        Dim li_Increment As Integer
        Dim l_Name As String

        Dim b_Complete As Boolean = False
        li_Increment = 1
        If Not t_Tab.TabKey = "(Main Form)" Then


            While b_Complete = False
                l_Name = String.Format("Tab_{0}", li_Increment)

                b_Complete = True

                For Each ExistingTab As tblUserTab In tblUserTabs
                    If ExistingTab.TabKey.ToLower = l_Name.ToLower Then
                        b_Complete = False
                        Exit For
                    End If

                Next

                If b_Complete Then
                    t_Tab.TabKey = l_Name
                    t_Tab.Label = l_Name

                    t_Tab.StartTrackingAll()
                    Exit While
                End If

                li_Increment += 1

            End While

        End If
        t_Tab.PerminantDesignerTab = PerminantDesignerTab
        ' The tab is added to the passed list, so a later call with the same list treats its name
        ' as taken.
        tblUserTabs.Add(t_Tab)
        Return t_Tab

    End Function

    Public Function GetUserTabList(ByVal FunctionKey As String) As ComponentModel.BindingList(Of tblUserTab)

        Dim lo_Result As ComponentModel.BindingList(Of tblUserTab) = Nothing

        If Not Connector.ConnectorSharedData.isTortenixLive Then

            Dim DOLookup = New CoreV4.LookupBase(Of DataObject.dtoUserTabLookup)(ConnectionKey)

            Dim LookupTable = DOLookup.GetLookupCache("UserTab")

            ' On a cache miss, the service result is converted into lookup objects (tabs, their
            ' fields and their value-list items) and saved under the UserTab key.
            If LookupTable Is Nothing Then

                ' Collects the converted tabs; the whole collection becomes the cached table.
                Dim Tabs As New List(Of dtoUserTabLookup)

                'Create the Cache
                lo_Result = New ComponentModel.BindingList(Of tblUserTab)(New List(Of tblUserTab)(Client.GetUserTabList(Me.ConnectionKey, "")))

                For Each Tab As tblUserTab In lo_Result
                    Dim newTab As New dtoUserTabLookup
                    newTab.ID = Tab.UserTab
                    newTab.FunctionKey = Tab.FunctionKey
                    newTab.TabKey = Tab.TabKey
                    newTab.Label = Tab.Label
                    newTab.Archive = Tab.Archive
                    newTab.UserFields = New List(Of dtoUserFieldLookup)

                    For Each Fld As tblUserField In Tab.tblUserFields
                        Dim newFld As New dtoUserFieldLookup
                        newFld.ID = Fld.UserField
                        newFld.UserTab = Fld.UserTab
                        newFld.Label = Fld.Label
                        newFld.DataType = Fld.DataType
                        newFld.PositionTop = Fld.PositionTop
                        newFld.PositionLeft = Fld.PositionLeft
                        newFld.Width = Fld.Width
                        newFld.Height = Fld.Height
                        newFld.MultiLine = Fld.MultiLine
                        newFld.MaxCharacters = Fld.MaxCharacters
                        newFld.MaxValue = Fld.MaxValue
                        newFld.MinValue = Fld.MinValue
                        newFld.Archive = Fld.Archive
                        newFld.UserValueListItems = New List(Of dtoUserValueListItemLookup)
                        For Each item As tblUserFieldValueListItem In Fld.tblUserFieldValueListItems
                            Dim newItem As New dtoUserValueListItemLookup
                            newItem.ID = item.UserFieldValueListItemID
                            newItem.DisplayText = item.DisplayText
                            newFld.UserValueListItems.Add(newItem)
                        Next

                        newTab.UserFields.Add(newFld)
                    Next

                    Tabs.Add(newTab)

                Next

                LookupTable = New Manager.DataObject.DataObjectLookupBase(Of DataObject.dtoUserTabLookup)(Tabs)

                'Save Cache
                DOLookup.SaveLookupCache(LookupTable)

            End If

            'Get the LookupTable and filter the data
            lo_Result = New ComponentModel.BindingList(Of tblUserTab)

            ' Only tabs whose FunctionKey matches and that are not archived are rebuilt. Archived
            ' fields inside a kept tab are still copied.
            For Each Tab As dtoUserTabLookup In LookupTable.GetFilteredLookupList
                If Tab.FunctionKey = FunctionKey And Not Tab.Archive Then
                    ' Every cached ID must hold a value, since .Value on an empty nullable throws.
                    Dim newTab As New tblUserTab With {
                    .UserTab = Tab.ID.Value,
                    .FunctionKey = Tab.FunctionKey,
                    .TabKey = Tab.TabKey,
                    .Label = Tab.Label,
                    .Archive = Tab.Archive
                    }
                    If Not Tab.UserFields Is Nothing Then
                        For Each Fld As dtoUserFieldLookup In Tab.UserFields
                            Dim newFld As New tblUserField With {
                            .UserField = Fld.ID.Value,
                            .UserTab = Fld.UserTab,
                            .Label = Fld.Label,
                            .DataType = Fld.DataType,
                            .PositionTop = Fld.PositionTop,
                            .PositionLeft = Fld.PositionLeft,
                            .Width = Fld.Width,
                            .Height = Fld.Height,
                            .MultiLine = Fld.MultiLine,
                            .MaxCharacters = Fld.MaxCharacters,
                            .MaxValue = Fld.MaxValue,
                            .MinValue = Fld.MinValue,
                            .Archive = Fld.Archive
                            }

                            If Not Fld.UserValueListItems Is Nothing Then
                                For Each item As dtoUserValueListItemLookup In Fld.UserValueListItems
                                    Dim newItem As New tblUserFieldValueListItem With {
                                    .UserFieldValueListItemID = item.ID.Value,
                                    .UserField = Fld.ID.Value,
                                    .DisplayText = item.DisplayText
                                }
                                    ' Each rebuilt object has its change tracker accepted before
                                    ' tracking starts, so objects loaded from the cache start as
                                    ' unchanged rather than as new.
                                    newItem.ChangeTracker.AcceptChanges()
                                    newItem.StartTrackingAll()
                                    newFld.tblUserFieldValueListItems.Add(newItem)
                                Next
                            End If

                            newFld.ChangeTracker.AcceptChanges()
                            newFld.StartTrackingAll()
                            newTab.tblUserFields.Add(newFld)

                        Next
                    End If

                    newTab.ChangeTracker.AcceptChanges()
                    newTab.StartTrackingAll()
                    lo_Result.Add(newTab)
                End If
            Next
        Else

            ' Live mode skips the cache and asks the service for this function's tabs directly; no
            ' archive filtering is applied here.
            lo_Result = New ComponentModel.BindingList(Of tblUserTab)(New List(Of tblUserTab)(Client.GetUserTabList(Me.ConnectionKey, FunctionKey)))

        End If
        Return lo_Result

    End Function

    ''' <summary>
    ''' Sends the whole list, including tabs marked deleted, in one call. Every tab then accepts its
    ''' changes. Deleted tabs are removed in a second pass, because removing them inside the For
    ''' Each would invalidate the enumerator and throw.
    ''' </summary>
    Public Sub UpdateUserTabs(ByVal UpdateContext As UpdateContext, ByVal tblUserTabs As ComponentModel.BindingList(Of tblUserTab))

        Client.UpdateUserTabs(ConnectionKey, UpdateContext, New List(Of tblUserTab)(tblUserTabs))

        Dim DeletedTabs As New List(Of tblUserTab)

        For Each Tab As tblUserTab In tblUserTabs
            If Tab.ChangeTracker.State = ObjectState.Deleted Then
                DeletedTabs.Add(Tab)
            End If
            Tab.AcceptAllChanges()
        Next

        For Each Tab As tblUserTab In DeletedTabs
            tblUserTabs.Remove(Tab)
        Next


        ' Dropping the UserTab cache makes the next non-live GetUserTabList rebuild it from the
        ' service.
        CoreV4.CacheList.InvalidateCache("UserTab")

    End Sub

    Public Function GetUserFieldScript(ByVal RecordCardIDColumnTableAlias As String, ByVal FunctionKey As String, ByVal IDColumnName As String) As String

        Return Client.GetUserFieldScript(ConnectionKey, RecordCardIDColumnTableAlias, FunctionKey, IDColumnName, "")

    End Function

End Class
