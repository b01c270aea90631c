' Builds the search setup that a dashboard screen uses for one kind of record, chosen by a
' function key string. For each recognised key it creates a DashboardSearch that lists the
' searchable fields, each with a display caption and a match mode, and makes the first field the
' current search column. When the controls are supplied, it also sets the caption of the toolbar's
' "NewItem" tool for that record kind and binds the grid to an empty list of the matching lookup
' type. An unknown key returns Nothing and leaves both controls untouched. A separate method fills
' a combo for the "Resource" key only, and neither method keeps state between calls.
Imports Tortenix.CoreV4
Imports Tortenix.IDataAccess
Imports Tortenix.Models

Imports Tortenix.DataObject
Imports System.ComponentModel


Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinGrid
Partial Public Class PluginDefinition
    Implements IPluginDefinitionInterface


    ''' <summary>
    ''' Each call builds and returns a new DashboardSearch, so callers never share one instance
    ''' between keys or calls. Both control arguments are optional: passing Nothing for either one
    ''' skips that control's setup but still returns the search definition. The match on FunctionKey
    ''' is by exact string, so a key with different spelling or extra spaces falls through to Case
    ''' Else.
    ''' </summary>
    Public Function DashboardSearchInfo(ByVal FunctionKey As String, ByVal MenuDockingManager As UltraWinToolbars.UltraToolbarsManager, ByVal dgList As UltraWinGrid.UltraGrid) As DashboardSearch Implements IPluginDefinitionInterface.DashboardSearchInfo

        ' Every branch follows the same order: build the search, then caption the toolbar tool,
        ' then bind the grid, then return. A new key is added by copying that pattern, keeping at
        ' least one search column so that the index 0 lookup below has an item.
        Select Case FunctionKey
            Case "Resource"
                Dim ReturnValue As New DashboardSearch
                With ReturnValue
                    .SearchName = "Resources"

                    ' The order of the Add calls matters because the first column added becomes
                    ' the default. For a Resources search, the box therefore starts on Serial No,
                    ' and a typed value of "AB" is matched as a prefix of SerialNo.
                    .SearchColumns.Add(New DashboardSearch.DashboardSearchColumn("SerialNo",
                                                                                 "Serial No",
                                                                                 DashboardSearch.SearchType.StartsWith))
                    .SearchColumns.Add(New DashboardSearch.DashboardSearchColumn("RefID",
                                                                                 "Ref ID",
                                                                                 DashboardSearch.SearchType.StartsWith))
                    ' ResourceGroup is the only Resource field that uses Exact matching. A partial
                    ' group name therefore finds nothing here, while the other four fields accept
                    ' a leading fragment.
                    .SearchColumns.Add(New DashboardSearch.DashboardSearchColumn("ResourceGroup",
                                                                                 "Resource Group",
                                                                                 DashboardSearch.SearchType.Exact))
                    .SearchColumns.Add(New DashboardSearch.DashboardSearchColumn("Model",
                                                                                 "Resource Model",
                                                                                 DashboardSearch.SearchType.StartsWith))
                    .SearchColumns.Add(New DashboardSearch.DashboardSearchColumn("Make",
                                                                                 "Resource Make",
                                                                                 DashboardSearch.SearchType.StartsWith))
                    ' This line picks the default field by index 0. It would throw if no column
                    ' had been added, which is why every branch adds at least one column before
                    ' this line.
                    .CurrentSearchColumn = .SearchColumns(0)
                End With

                ' The null check lets a caller ask only for the search definition, for example to
                ' test or reuse it, without a toolbar present.
                If MenuDockingManager IsNot Nothing Then
                    ' The tool is looked up by its key "NewItem", so the toolbar manager must
                    ' contain a tool with that key. Setting the caption through SharedProps
                    ' changes every instance of that tool, whether it sits on a toolbar or in a
                    ' menu, at the same time.
                    DirectCast(MenuDockingManager.Tools("NewItem").SharedProps, ToolPropsBase).Caption = "New Resource"
                End If
                If dgList IsNot Nothing Then
                    ' The list starts empty, so the grid shows no rows yet. It still builds its
                    ' column layout from the public properties of dtoResourceLookup. No column is
                    ' hidden in this branch, unlike the Parent branch.
                    Dim theResources As New BindingList(Of dtoResourceLookup)
                    dgList.DataSource = theResources
                End If
                Return ReturnValue

            ' Parents offer three prefix searches, with Name as the default field. Tel No searches
            ' the LandLine1 field, so only that one number field is matched.
            Case "Parent"
                Dim ReturnValue As New DashboardSearch
                With ReturnValue
                    .SearchName = "Parents"

                    .SearchColumns.Add(New DashboardSearch.DashboardSearchColumn("Name",
                                                                                "Name",
                                                                                DashboardSearch.SearchType.StartsWith))
                    .SearchColumns.Add(New DashboardSearch.DashboardSearchColumn("PostCode",
                                                                                "Post Code",
                                                                                DashboardSearch.SearchType.StartsWith))
                    .SearchColumns.Add(New DashboardSearch.DashboardSearchColumn("LandLine1",
                                                                                "Tel No",
                                                                                DashboardSearch.SearchType.StartsWith))

                    .CurrentSearchColumn = .SearchColumns(0)
                End With

                If MenuDockingManager IsNot Nothing Then
                    DirectCast(MenuDockingManager.Tools("NewItem").SharedProps, ToolPropsBase).Caption = "New Parent"
                End If

                ' Binding must come before the column access on the next lines, because band 0 and
                ' its columns exist only after a data source of a known element type has been set.
                If dgList IsNot Nothing Then
                    Dim theParent As New BindingList(Of dtoParentLookup)
                    dgList.DataSource = theParent
                    ' This relies on dtoParentLookup exposing an ID property. Looking up the
                    ' column by the key "ID" depends on that column having been built by the
                    ' binding above. Hiding it keeps the column in the layout, so code that reads
                    ' it from the grid rows can still do so.
                    dgList.DisplayLayout.Bands(0).Columns("ID").Hidden = True
                End If
                Return ReturnValue

            ' Contacts default to Last Name. The LandLine1 and Email fields are searched by
            ' prefix, the same as in the Parent branch.
            Case "CRMContact"
                Dim ReturnValue As New DashboardSearch
                With ReturnValue
                    .SearchName = "Search Contacts"

                    .SearchColumns.Add(New DashboardSearch.DashboardSearchColumn("LastName",
                                                                                "Last Name",
                                                                                DashboardSearch.SearchType.StartsWith))
                    .SearchColumns.Add(New DashboardSearch.DashboardSearchColumn("PostCode",
                                                                                "Post Code",
                                                                                DashboardSearch.SearchType.StartsWith))
                    .SearchColumns.Add(New DashboardSearch.DashboardSearchColumn("LandLine1",
                                                                                "Tel No",
                                                                                DashboardSearch.SearchType.StartsWith))
                    .SearchColumns.Add(New DashboardSearch.DashboardSearchColumn("Email",
                                                                                "Email",
                                                                                DashboardSearch.SearchType.StartsWith))

                    .CurrentSearchColumn = .SearchColumns(0)
                End With

                If MenuDockingManager IsNot Nothing Then
                    DirectCast(MenuDockingManager.Tools("NewItem").SharedProps, ToolPropsBase).Caption = "New Contact"
                End If

                If dgList IsNot Nothing Then
                    Dim theCRMContact As New BindingList(Of dtoContactLookup)
                    dgList.DataSource = theCRMContact
                    dgList.DisplayLayout.Bands(0).Columns("ID").Hidden = True
                End If
                Return ReturnValue

            ' Accounts bind the same dtoContactLookup type as contacts, so the grid columns match.
            ' The search differs only in its first field, ContactName (shown as Name), which
            ' becomes the default in place of LastName.
            Case "CRMAccount"
                Dim ReturnValue As New DashboardSearch
                With ReturnValue
                    .SearchName = "Search Accounts"

                    .SearchColumns.Add(New DashboardSearch.DashboardSearchColumn("ContactName",
                                                                                "Name",
                                                                                DashboardSearch.SearchType.StartsWith))
                    .SearchColumns.Add(New DashboardSearch.DashboardSearchColumn("PostCode",
                                                                                "Post Code",
                                                                                DashboardSearch.SearchType.StartsWith))
                    .SearchColumns.Add(New DashboardSearch.DashboardSearchColumn("LandLine1",
                                                                                "Tel No",
                                                                                DashboardSearch.SearchType.StartsWith))
                    .SearchColumns.Add(New DashboardSearch.DashboardSearchColumn("Email",
                                                                                   "Email",
                                                                                   DashboardSearch.SearchType.StartsWith))

                    .CurrentSearchColumn = .SearchColumns(0)
                End With
                If MenuDockingManager IsNot Nothing Then
                    DirectCast(MenuDockingManager.Tools("NewItem").SharedProps, ToolPropsBase).Caption = "New Account"
                End If
                If dgList IsNot Nothing Then
                    Dim theAccount As New BindingList(Of dtoContactLookup)
                    dgList.DataSource = theAccount
                    ' Because this uses the same lookup type as the contact branch, the same ID
                    ' column is hidden.
                    dgList.DisplayLayout.Bands(0).Columns("ID").Hidden = True
                End If
                Return ReturnValue

            ' Pupils have five prefix fields. Name is the default, and PupilNo is added last, so
            ' the user must pick it explicitly to search by pupil number.
            Case "Pupil"
                Dim ReturnValue As New DashboardSearch
                With ReturnValue
                    .SearchName = "Pupils"

                    .SearchColumns.Add(New DashboardSearch.DashboardSearchColumn("Name",
                                                                                "Name",
                                                                                DashboardSearch.SearchType.StartsWith))
                    .SearchColumns.Add(New DashboardSearch.DashboardSearchColumn("PostCode",
                                                                                "Post Code",
                                                                                DashboardSearch.SearchType.StartsWith))
                    .SearchColumns.Add(New DashboardSearch.DashboardSearchColumn("LandLine1",
                                                                                "Tel No",
                                                                                DashboardSearch.SearchType.StartsWith))
                    .SearchColumns.Add(New DashboardSearch.DashboardSearchColumn("Email",
                                                                                   "Email",
                                                                                   DashboardSearch.SearchType.StartsWith))
                    .SearchColumns.Add(New DashboardSearch.DashboardSearchColumn("PupilNo",
                                                                                   "PupilNo",
                                                                                   DashboardSearch.SearchType.StartsWith))

                    .CurrentSearchColumn = .SearchColumns(0)
                End With
                If MenuDockingManager IsNot Nothing Then
                    DirectCast(MenuDockingManager.Tools("NewItem").SharedProps, ToolPropsBase).Caption = "New Pupil"
                End If
                If dgList IsNot Nothing Then
                    ' The grid is bound to dtoPupilLookup, and this type must also expose an ID
                    ' property for the hiding step that follows.
                    Dim thePupil As New BindingList(Of dtoPupilLookup)
                    dgList.DataSource = thePupil
                    dgList.DisplayLayout.Bands(0).Columns("ID").Hidden = True
                End If
                Return ReturnValue

            ' Governors have a single field, so the user cannot switch columns. It uses Contains
            ' rather than StartsWith: typing "son" matches any ContactName with "son" anywhere in
            ' it, not only names that begin with it. The caption reads LastName, but the value is
            ' matched against ContactName.
            Case "Governor"
                Dim ReturnValue As New DashboardSearch
                With ReturnValue
                    .SearchName = "Governors"

                    .SearchColumns.Add(New DashboardSearch.DashboardSearchColumn("ContactName",
                                                                                "LastName",
                                                                                DashboardSearch.SearchType.Contains))

                    .CurrentSearchColumn = .SearchColumns(0)
                End With
                If MenuDockingManager IsNot Nothing Then
                    DirectCast(MenuDockingManager.Tools("NewItem").SharedProps, ToolPropsBase).Caption = "New Governor"
                End If
                If dgList IsNot Nothing Then
                    ' No ID column is hidden here, so the grid shows every property of
                    ' dtoGovernorLookup.
                    Dim theGovernor As New BindingList(Of dtoGovernorLookup)
                    dgList.DataSource = theGovernor
                End If
                Return ReturnValue

            ' Individual payers have the widest search, with seven prefix fields. Invoice No and
            ' Cheque No are offered only in this branch. The name field is Name, whereas the
            ' organisation branch uses ContactName.
            Case "PupilPayerIndividual"
                Dim ReturnValue As New DashboardSearch
                With ReturnValue
                    .SearchName = "Payers"

                    .SearchColumns.Add(New DashboardSearch.DashboardSearchColumn("Name",
                                                                                 "Name",
                                                                                 DashboardSearch.SearchType.StartsWith))
                    .SearchColumns.Add(New DashboardSearch.DashboardSearchColumn("PostCode",
                                                                                 "Post Code",
                                                                                 DashboardSearch.SearchType.StartsWith))
                    .SearchColumns.Add(New DashboardSearch.DashboardSearchColumn("LandLine1",
                                                                                 "Tel No",
                                                                                 DashboardSearch.SearchType.StartsWith))
                    .SearchColumns.Add(New DashboardSearch.DashboardSearchColumn("Email",
                                                                                 "Email",
                                                                                 DashboardSearch.SearchType.StartsWith))
                    ' Account No, Invoice No and Cheque No are matched as prefixes. A partial
                    ' number therefore finds every record whose value begins with it, for example
                    ' "10" finding both 1001 and 1099.
                    .SearchColumns.Add(New DashboardSearch.DashboardSearchColumn("AccountNo",
                                                                                 "Account No",
                                                                                 DashboardSearch.SearchType.StartsWith))
                    .SearchColumns.Add(New DashboardSearch.DashboardSearchColumn("InvoiceNo",
                                                                                 "Invoice No",
                                                                                 DashboardSearch.SearchType.StartsWith))
                    .SearchColumns.Add(New DashboardSearch.DashboardSearchColumn("ChequeNo",
                                                                                "Cheque No",
                                                                                DashboardSearch.SearchType.StartsWith))
                    .CurrentSearchColumn = .SearchColumns(0)
                End With
                If MenuDockingManager IsNot Nothing Then
                    DirectCast(MenuDockingManager.Tools("NewItem").SharedProps, ToolPropsBase).Caption = "New Payer"
                End If
                If dgList IsNot Nothing Then
                    ' Both payer branches bind dtoDebtorLookup and hide its ID column, so their
                    ' grids look the same. Only the search fields differ.
                    Dim thePupilPayer As New BindingList(Of dtoDebtorLookup)
                    dgList.DataSource = thePupilPayer
                    dgList.DisplayLayout.Bands(0).Columns("ID").Hidden = True
                End If
                Return ReturnValue

            ' Organisation payers share the SearchName "Payers" and the "New Payer" caption with
            ' individual payers. They search by ContactName and stop at Account No, without the
            ' invoice and cheque fields.
            Case "PupilPayerOrganisation"
                Dim ReturnValue As New DashboardSearch
                With ReturnValue
                    .SearchName = "Payers"

                    .SearchColumns.Add(New DashboardSearch.DashboardSearchColumn("ContactName",
                                                                                 "Name",
                                                                                 DashboardSearch.SearchType.StartsWith))
                    .SearchColumns.Add(New DashboardSearch.DashboardSearchColumn("PostCode",
                                                                                 "Post Code",
                                                                                 DashboardSearch.SearchType.StartsWith))
                    .SearchColumns.Add(New DashboardSearch.DashboardSearchColumn("LandLine1",
                                                                                 "Tel No",
                                                                                 DashboardSearch.SearchType.StartsWith))
                    .SearchColumns.Add(New DashboardSearch.DashboardSearchColumn("Email",
                                                                                 "Email",
                                                                                 DashboardSearch.SearchType.StartsWith))
                    .SearchColumns.Add(New DashboardSearch.DashboardSearchColumn("AccountNo",
                                                                                 "Account No",
                                                                                 DashboardSearch.SearchType.StartsWith))
                    .CurrentSearchColumn = .SearchColumns(0)
                End With
                If MenuDockingManager IsNot Nothing Then
                    DirectCast(MenuDockingManager.Tools("NewItem").SharedProps, ToolPropsBase).Caption = "New Payer"
                End If
                If dgList IsNot Nothing Then
                    Dim thePupilPayer As New BindingList(Of dtoDebtorLookup)
                    dgList.DataSource = thePupilPayer
                    dgList.DisplayLayout.Bands(0).Columns("ID").Hidden = True
                End If
                Return ReturnValue
            ' Creditors default to a Last Name prefix search across four fields. The grid is bound
            ' to dtoCreditorLookup with no column hidden.
            Case "Creditor"
                Dim ReturnValue As New DashboardSearch
                With ReturnValue
                    .SearchName = "Creditors"

                    .SearchColumns.Add(New DashboardSearch.DashboardSearchColumn("LastName",
                                                                               "Last Name",
                                                                                DashboardSearch.SearchType.StartsWith))
                    .SearchColumns.Add(New DashboardSearch.DashboardSearchColumn("PostCode",
                                                                                "Post Code",
                                                                                DashboardSearch.SearchType.StartsWith))
                    .SearchColumns.Add(New DashboardSearch.DashboardSearchColumn("LandLine1",
                                                                                "Tel No",
                                                                                DashboardSearch.SearchType.StartsWith))
                    .SearchColumns.Add(New DashboardSearch.DashboardSearchColumn("Email",
                                                                                 "Email",
                                                                                 DashboardSearch.SearchType.StartsWith))
                    .CurrentSearchColumn = .SearchColumns(0)
                End With
                If MenuDockingManager IsNot Nothing Then
                    DirectCast(MenuDockingManager.Tools("NewItem").SharedProps, ToolPropsBase).Caption = "New Creditor"
                End If
                If dgList IsNot Nothing Then
                    Dim theCreditor As New BindingList(Of dtoCreditorLookup)
                    dgList.DataSource = theCreditor
                End If
                Return ReturnValue

            ' Schools mix match modes: the name is matched with Contains, so any fragment works,
            ' while Account No must match from its first character.
            Case "School"
                Dim ReturnValue As New DashboardSearch
                With ReturnValue
                    .SearchName = "Schools"

                    .SearchColumns.Add(New DashboardSearch.DashboardSearchColumn("ContactName",
                                                                               "Name",
                                                                                DashboardSearch.SearchType.Contains))
                    .SearchColumns.Add(New DashboardSearch.DashboardSearchColumn("AccountNo",
                                                                                   "Account No",
                                                                                   DashboardSearch.SearchType.StartsWith))
                    .CurrentSearchColumn = .SearchColumns(0)
                End With
                If MenuDockingManager IsNot Nothing Then
                    DirectCast(MenuDockingManager.Tools("NewItem").SharedProps, ToolPropsBase).Caption = "New School"
                End If
                If dgList IsNot Nothing Then
                    Dim theSchool As New BindingList(Of dtoSchoolLookup)
                    dgList.DataSource = theSchool
                End If
                Return ReturnValue

            ' Groups search a single ContactName field with Contains, so there is no second column
            ' to switch to.
            Case "Group"
                Dim ReturnValue As New DashboardSearch
                With ReturnValue
                    .SearchName = "Groups"

                    .SearchColumns.Add(New DashboardSearch.DashboardSearchColumn("ContactName",
                                                                               "Name",
                                                                                DashboardSearch.SearchType.Contains))
                    .CurrentSearchColumn = .SearchColumns(0)
                End With
                If MenuDockingManager IsNot Nothing Then
                    DirectCast(MenuDockingManager.Tools("NewItem").SharedProps, ToolPropsBase).Caption = "New Group"
                End If
                If dgList IsNot Nothing Then
                    Dim theGroup As New BindingList(Of dtoGroupLookup)
                    dgList.DataSource = theGroup
                End If
                Return ReturnValue

            ' Centres use the same single Contains field on ContactName and bind dtoCentreLookup
            ' without hiding any column.
            Case "Centre"
                Dim ReturnValue As New DashboardSearch
                With ReturnValue
                    .SearchName = "Centre"

                    .SearchColumns.Add(New DashboardSearch.DashboardSearchColumn("ContactName",
                                                                               "Name",
                                                                                DashboardSearch.SearchType.Contains))
                    .CurrentSearchColumn = .SearchColumns(0)
                End With
                If MenuDockingManager IsNot Nothing Then
                    DirectCast(MenuDockingManager.Tools("NewItem").SharedProps, ToolPropsBase).Caption = "New Centre"
                End If
                If dgList IsNot Nothing Then
                    Dim theCentre As New BindingList(Of dtoCentreLookup)
                    dgList.DataSource = theCentre
                End If
                Return ReturnValue

            ' Teachers have a single Contains field on ContactName, shown with the caption
            ' LastName, which is the same setup as the Governor branch but bound to
            ' dtoTeacherLookup.
            Case "Teacher"
                Dim ReturnValue As New DashboardSearch
                With ReturnValue
                    .SearchName = "Teachers"

                    .SearchColumns.Add(New DashboardSearch.DashboardSearchColumn("ContactName",
                                                                                 "LastName",
                                                                                 DashboardSearch.SearchType.Contains))
                    .CurrentSearchColumn = .SearchColumns(0)
                End With
                If MenuDockingManager IsNot Nothing Then
                    DirectCast(MenuDockingManager.Tools("NewItem").SharedProps, ToolPropsBase).Caption = "New Teacher"
                End If
                If dgList IsNot Nothing Then
                    Dim theTeacher As New BindingList(Of dtoTeacherLookup)
                    dgList.DataSource = theTeacher
                End If
                Return ReturnValue

            ' An unmatched key does nothing here and drops through to the Return Nothing below, so
            ' the toolbar caption and grid source keep whatever values they had before.
            Case Else
        End Select

        ' This is reached only for unrecognised keys, because every matched branch returns early.
        ' Callers must handle Nothing as meaning that no search is available for the key.
        Return Nothing
    End Function

#Region "Legacy"
    ''' <summary>
    ''' Fills the given combo for one function key. Only "Resource" has a branch, and any other key
    ''' returns without touching the combo.
    ''' </summary>
    Public Sub SearchLookup(FunctionKey As String, cboRecordList As UltraWinGrid.UltraCombo) Implements IPluginDefinitionInterface.SearchLookup
        Select Case FunctionKey
            Case "Resource"
                ' The combo is passed straight to ComboLookup.LookupResourceGroup. This method
                ' adds no handling of its own around that call.
                ComboLookup.LookupResourceGroup(cboRecordList)
        End Select
    End Sub
#End Region

End Class
