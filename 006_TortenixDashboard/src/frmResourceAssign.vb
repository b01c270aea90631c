' A form for picking resources to assign: the user searches by reference ID, serial number or
' resource group, and matching available resources are appended to a binding list shown in the
' grid. Each row has a Required flag the user can tick. Unticked rows are pruned when switching to
' reference or serial search, when a group row is selected, and when GetAssignedList is called.
' LoadResources runs the query, skips resources already listed and sets Modified when it adds a
' row.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Public Class frmResourceAssign
    Dim m_tblResourceHireLoan As New DataObject.Models.tblResourceHireLoan
    ''' <summary>
    ''' The grid is bound to this list, so adding or removing items here updates the grid directly.
    ''' </summary>
    Dim ListOfResources As New ComponentModel.BindingList(Of SelectedResource)

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

        'Lookup the Resource Group 
        ComboLookup.LookupResourceGroup(cbxResourceGroup, True)
        ' The list is bound before the column settings below, because the Required,
        ' ResourceTypeDsc and ResourceID columns come from the SelectedResource properties once
        ' bound.
        dgResources.DataSource = ListOfResources
        dgResources.DisplayLayout.Bands(0).Override.AllowRowFiltering = DefaultableBoolean.True

        dgResources.DisplayLayout.AutoFitStyle = AutoFitStyle.ExtendLastColumn
        dgResources.DisplayLayout.Bands(0).Columns("Required").CellClickAction = UltraWinGrid.CellClickAction.EditAndSelectText
        dgResources.DisplayLayout.Bands(0).Columns("Required").CellActivation = UltraWinGrid.Activation.AllowEdit
        dgResources.DisplayLayout.Bands(0).Columns("ResourceTypeDsc").Header.Caption = "Resource Type"
        dgResources.DisplayLayout.Bands(0).Columns("ResourceTypeDsc").Width = 200
        ' The ID is hidden but kept on each row, because LoadResources uses it to skip duplicates.
        dgResources.DisplayLayout.Bands(0).Columns("ResourceID").Hidden = True

    End Sub
    Sub Display(ByVal tblResourceHireLoan As DataObject.Models.tblResourceHireLoan)


    End Sub
    Function GetAssignedList() As ComponentModel.BindingList(Of SelectedResource)
        ' Unticked rows are pruned first, so the caller gets only rows marked Required, in the
        ' same list instance the grid shows.
        RemoveUnWanted()
        Return ListOfResources
    End Function

    Private Sub optSearchType_ValueChanged(sender As Object, e As EventArgs) Handles optSearchType.ValueChanged

        Select Case optSearchType.Value
            Case "R"                'Search By RefID
                ' Switching to reference or serial search drops unticked group results; switching
                ' to group search below keeps the current rows.
                RemoveUnWanted()
                cbxResourceGroup.Visible = False
                txtSearch.Visible = True
                txtSearch.Top = 25
                txtSearch.Text = ""
            Case "S"                'Search By SerialNo
                RemoveUnWanted()
                cbxResourceGroup.Visible = False
                txtSearch.Visible = True
                txtSearch.Top = 43
                txtSearch.Text = ""
            Case "G"                'Search By ResourceGroup
                cbxResourceGroup.Visible = True
                txtSearch.Visible = False

                ' Guid.Empty means no group is chosen, so no lookup runs until one is.
                If CType(cbxResourceGroup.Value, Guid) <> Guid.Empty Then
                    LoadResources()
                End If
        End Select
    End Sub

    Public Overrides Sub UpdateData()

    End Sub

    Private Sub frm_Load(sender As Object, e As EventArgs) Handles Me.Load
        InitialiseFunction()
    End Sub

    Private Sub txtSearch_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSearch.KeyDown
        ' Moving focus away fires txtSearch_Leave, so pressing Enter runs the search.
        If e.KeyCode = Keys.Enter Then
            dtpDateAssigned.Focus()
        End If
    End Sub

    Private Sub txtSearch_Leave(sender As Object, e As EventArgs) Handles txtSearch.Leave
        ' An empty search box triggers no lookup.
        If txtSearch.Text <> "" Then
            LoadResources()
        End If
    End Sub

    Private Sub cbxResourceGroup_RowSelected(sender As Object, e As RowSelectedEventArgs) Handles cbxResourceGroup.RowSelected
        ' Unticked rows from the previous group are removed before the new group loads; ticked
        ' rows stay.
        RemoveUnWanted()
        If optSearchType.Value = "G" Then
            If CType(cbxResourceGroup.Value, Guid) <> Guid.Empty Then
                LoadResources()
            End If
        End If
    End Sub
    'use a copy of the resource to remove from the grid. ListOfResources.Remove is failing
    Private Sub RemoveUnWanted()
        ' Matches are collected first and removed in a second loop, because removing items while
        ' enumerating the same list throws.
        Dim myDeleteList As New List(Of SelectedResource)
        For Each x In ListOfResources
            If Not x.Required Then
                myDeleteList.Add(x)
            End If
        Next

        For Each x In myDeleteList
            ListOfResources.Remove(x)
        Next
    End Sub


    Private Sub LoadResources()
        Dim ResourceList As List(Of DataObject.dtoResourceLookup) = Nothing

        Using oResource As New Resource(CoreV4.Common.ConnectionKey)
            ' If the mode is none of R, S or G, ResourceList stays Nothing and no rows are added.
            Select Case optSearchType.Value
                Case "R"
                    ResourceList = oResource.ResourceLookup(False, "RefID", txtSearch.Text)
                Case "S"
                    ResourceList = oResource.ResourceLookup(False, "SerialNo", txtSearch.Text)
                Case "G"
                    ResourceList = oResource.ResourceLookup(False, "ResourceGroup", cbxResourceGroup.Value)
            End Select
        End Using

        If ResourceList IsNot Nothing Then
            If ResourceList.Count <> 0 Then

                For Each oLookup In ResourceList

                    'Only display if Available
                    If oLookup.ResourceStatus = 0 Then

                        'Check if exists in ListOfResources
                        Dim Exists As Boolean = False
                        ' Linear scan by ResourceID. For example, a serial search for a resource
                        ' already loaded by group leaves the existing row and its Required flag
                        ' unchanged.
                        For Each i In ListOfResources
                            If oLookup.ID = i.ResourceID Then
                                Exists = True
                                Exit For

                            End If
                        Next
                        ' Rows found by reference or serial number start ticked, because the user
                        ' asked for that specific item; group results start unticked so the user
                        ' picks from them.
                        If Not Exists Then

                            'Add to list 
                            Dim newSelectedResource As New SelectedResource With {
                                .Required = If(optSearchType.Value = "R", True,
                                                    If(optSearchType.Value = "S", True,
                                                       If(optSearchType.Value = "G", False, False)))}
                            newSelectedResource.ResourceID = oLookup.ID

                            newSelectedResource.RefID = oLookup.RefID
                            newSelectedResource.SerialNo = oLookup.SerialNo
                            newSelectedResource.ResourceTypeDsc = oLookup.ResourceTypeDsc
                            ListOfResources.Add(newSelectedResource)
                            ' Modified is set only when a row is actually added.
                            Modified = True
                        End If
                    End If
                Next
            End If
        End If
    End Sub

    Private Sub chkDateProvided_CheckedChanged(sender As Object, e As EventArgs) Handles chkDateProvided.CheckedChanged
        ' The provided-date picker is shown only while the checkbox is ticked.
        If chkDateProvided.Checked Then
            dtpDateProvided.Visible = True
        Else
            dtpDateProvided.Visible = False
        End If
    End Sub
End Class
