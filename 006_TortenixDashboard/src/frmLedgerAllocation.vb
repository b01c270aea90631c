' Lets a user pair debit and credit ledger lines on a form with two grids, and keeps the resulting
' allocation records in a working list until the changes are applied. Display stores the caller's
' lists, fills both grids and then attaches the edit handlers. The primary grid shows each main
' line with its allocations as child rows, and the secondary grid shows the lines it can be paired
' with. Adding, removing or editing an allocation changes only m_tblLedgerAllocationListTemp;
' after that, UpdatePaidValues recomputes every line's PaidValue from that list and both grids are
' refilled. ApplyChanges then writes paid totals onto the ledger rows, merges the working
' allocations into the original list and closes the form.
Imports Infragistics.Win.UltraWinGrid
Imports Tortenix.CoreV4
Imports Tortenix.CoreV4.Common
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

Partial Public Class frmLedgerAllocation
    Inherits frmEditBase

    ''' <summary>
    ''' One ledger line as shown in either grid; its PaidValue is not kept up to date by the item
    ''' itself but is rewritten by UpdatePaidValues from the shared allocation list.
    ''' </summary>
    Public Class AllocationItem
        ''' <summary>
        ''' Keeps a reference to the form's working allocation list, not a copy, so
        ''' LedgerAllocationList sees allocations added or deleted later without the item being
        ''' rebuilt.
        ''' </summary>
        Public Sub New(tblLedgerAllocationListTemp As List(Of DataObject.Models.tblLedgerAllocation))
            m_tblLedgerAllocationListTemp = tblLedgerAllocationListTemp
        End Sub

        Public Property TransType As Short
        Public Property TransID As Guid
        Public Property TransNo As Integer
        Public Property TransLineID As Guid
        Public Property TransLineNo As Integer

        Public Property LineValue As Decimal
        Public Property PaidValue As Decimal
        Private Property m_tblLedgerAllocationListTemp As List(Of DataObject.Models.tblLedgerAllocation)
        ''' <summary>
        ''' Remaining amount of the line: paid values carry the opposite sign to the line, so a
        ''' debit line of 100 with PaidValue -40 has 60 outstanding, and a fully allocated line
        ''' reads 0.
        ''' </summary>
        Public ReadOnly Property Outstanding As Decimal
            Get
                Return LineValue + PaidValue
            End Get
        End Property
        Public Property Narrative As String
        ''' <summary>
        ''' Builds a new list on each read, keeping allocations on either side of this line and
        ''' skipping ones marked Deleted, so a removed allocation drops out while still staying in
        ''' the working list.
        ''' </summary>
        Public ReadOnly Property LedgerAllocationList As List(Of DataObject.Models.tblLedgerAllocation)
            Get
                Return m_tblLedgerAllocationListTemp.Where(Function(O) O.ChangeTracker.State <> DataObject.Models.ObjectState.Deleted AndAlso (O.CreditTransLineID = TransLineID OrElse O.DebitTransLineID = TransLineID)).ToList
            End Get
        End Property
    End Class

    Private Class AllocationDetail
        Public TransType As Short
        Public TransID As Guid
        Public TransLineId As Guid
    End Class

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "InvoiceLineAllocation"
    End Sub


    ''' <summary>
    ''' Main lines for the primary grid and candidate lines for the secondary grid; both are the
    ''' caller's list objects, and their items' PaidValue fields are rewritten on this form.
    ''' </summary>
    Dim m_AllocationItemPrimaryList As List(Of AllocationItem)
    Dim m_AllocationItemSecondaryList As List(Of AllocationItem)
    ''' <summary>
    ''' Original allocation list, touched only when ApplyChanges merges the working list into it.
    ''' </summary>
    Private m_tblLedgerAllocationList As List(Of DataObject.Models.tblLedgerAllocation)
    ''' <summary>
    ''' Working allocation list that every add, delete and amount edit on this form goes to; entries
    ''' marked Deleted stay in it so ApplyChanges can carry the deletion over.
    ''' </summary>
    Private m_tblLedgerAllocationListTemp As List(Of DataObject.Models.tblLedgerAllocation)
    ''' <summary>
    ''' Ledger row the form was opened for; its TransType decides the secondary grid's filter.
    ''' </summary>
    Private m_drLedgerPrimary As DataObject.Models.vw_DebtorsLedger
    ''' <summary>
    ''' Ledger rows whose PaidValue ApplyChanges overwrites from the secondary items.
    ''' </summary>
    Private m_LedgerList As List(Of DataObject.Models.vw_DebtorsLedger)

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Binds a sorted copy of the primary list, so row order follows TransLineNo while the items
    ''' themselves stay shared; the recursive refresh re-runs InitializeRow for child allocation
    ''' rows, and then lines with nothing outstanding are greyed out.
    ''' </summary>
    Public Sub RefreshMainAllocationGrid()
        bsAllocationItemsPrimary.DataSource = m_AllocationItemPrimaryList.OrderBy(Function(O) O.TransLineNo).ToList
        Me.dgAllocationItemsPrimary.Rows.Refresh(RefreshRow.FireInitializeRow, True)

        For Each row As UltraGridRow In dgAllocationItemsPrimary.Rows
            If row.Cells("Outstanding").Value = 0 Then
                row.Appearance.BackColor = Color.LightGray
            Else
                row.Appearance.Reset()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Rebinds the secondary grid only while a primary row is active, but the greying of settled
    ''' lines runs either way on whatever rows are already bound.
    ''' </summary>
    Public Sub RefreshSecondaryAllocationGrid()
        If Not dgAllocationItemsPrimary.ActiveRow Is Nothing Then

            Dim ActiveAllocationItem As AllocationItem
            If dgAllocationItemsPrimary.ActiveRow.Band.Index = 0 Then
                ActiveAllocationItem = CType(dgAllocationItemsPrimary.ActiveRow.ListObject, AllocationItem)
            Else
                ActiveAllocationItem = CType(dgAllocationItemsPrimary.ActiveRow.ParentRow.ListObject, AllocationItem)
            End If

            Dim AllocationItemEx = From O In m_AllocationItemSecondaryList.AsQueryable

            ' When the form was opened for a sales invoice, secondary lines of type 110 are left
            ' out of the grid.
            If m_drLedgerPrimary.TransType = Ledger.PostType.SalesInvoices Then
                AllocationItemEx = AllocationItemEx.Where(Function(O) O.TransType <> 110)
            End If

            AllocationItemEx = AllocationItemEx.OrderBy(Function(O) O.TransType).ThenBy(Function(O) O.TransNo).ThenBy(Function(O) O.TransLineNo)
            bsAllocationItemsSecondary.DataSource = AllocationItemEx.ToList
        End If

        For Each row As UltraGridRow In dgAllocationItemsSecondary.Rows
            If row.Cells("Outstanding").Value = 0 Then
                row.Appearance.BackColor = Color.LightGray
            Else
                row.Appearance.Reset()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Must run before the form is used: it stores the passed lists by reference, so paid values
    ''' and merged allocations written later land in the caller's objects.
    ''' </summary>
    Public Sub Display(DebtorID As Guid, ByVal drLedgerPrimary As DataObject.Models.vw_DebtorsLedger, AllocationItemPrimaryList As List(Of AllocationItem),
                       AllocationItemSecondaryList As List(Of AllocationItem), LedgerList As List(Of DataObject.Models.vw_DebtorsLedger),
                       tblLedgerAllocationListTemp As List(Of DataObject.Models.tblLedgerAllocation), tblLedgerAllocationList As List(Of DataObject.Models.tblLedgerAllocation))
        m_drLedgerPrimary = drLedgerPrimary
        m_AllocationItemPrimaryList = AllocationItemPrimaryList
        m_AllocationItemSecondaryList = AllocationItemSecondaryList
        m_LedgerList = LedgerList
        m_tblLedgerAllocationList = tblLedgerAllocationList
        m_tblLedgerAllocationListTemp = tblLedgerAllocationListTemp
        ' Grids are filled before the edit handlers are attached at the end, so AllocationAmount
        ' values that InitializeRow writes during this first fill never reach the validation or
        ' recalculation handlers.
        RefreshMainAllocationGrid()
        RefreshSecondaryAllocationGrid()
        Dim InvTab As Infragistics.Win.UltraWinToolbars.RibbonTab = AddRibbonTab("Home", "Home", True)
        ' Tools merged with the Allocation_ prefix carry the keys that ToolClick switches on.
        CoreFunctions.MergeRibbon("Allocation_", InvTab, Me.tbAllocation, 0)

        Dim vlProductsBound2 As New Infragistics.Win.ValueList

        ' Expanding every row shows each main line's allocations as child rows straight away.
        dgAllocationItemsPrimary.Rows.ExpandAll(True)
        Me.Show()
        AddHandler dgAllocationItemsPrimary.BeforeCellUpdate, AddressOf dgAllocationItemsPrimary_BeforeCellUpdate
        AddHandler dgAllocationItemsPrimary.AfterCellUpdate, AddressOf dgAllocationItemsPrimary_AfterCellUpdate
    End Sub

    ''' <summary>
    ''' Returns False only when an add is asked for without an active row in both grids, or for an
    ''' unhandled key; every handled path, including a refused add, returns True.
    ''' </summary>
    Public Overrides Function ToolClick(ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) As Boolean
        Select Case e.Tool.Key
            Case "Allocation_AddLineAllocation"
                If dgAllocationItemsPrimary.ActiveRow Is Nothing Then Return False
                If dgAllocationItemsSecondary.ActiveRow Is Nothing Then Return False

                Try

                    ' Validation is detached while the grids are refilled and reattached in
                    ' Finally, so cell writes made by InitializeRow during the refresh skip it
                    ' whether the add succeeds, is refused or throws.
                    RemoveHandler dgAllocationItemsPrimary.BeforeCellUpdate, AddressOf dgAllocationItemsPrimary_BeforeCellUpdate

                    ' A child allocation row stands for its parent main line, so the main item is
                    ' taken from the active row or from its parent.
                    Dim ItemPrimary As AllocationItem
                    If dgAllocationItemsPrimary.ActiveRow.Band.Index = 0 Then
                        ItemPrimary = CType(dgAllocationItemsPrimary.ActiveRow.ListObject, AllocationItem)
                    Else
                        ItemPrimary = CType(dgAllocationItemsPrimary.ActiveRow.ParentRow.ListObject, AllocationItem)
                    End If
                    Dim ItemSecondary As AllocationItem = CType(dgAllocationItemsSecondary.ActiveRow.ListObject, AllocationItem)

                    'Check whether an allocation already exists 
                    For Each allocItem In m_tblLedgerAllocationListTemp
                        ' Deleted allocations are ignored, so a pair that was removed earlier may
                        ' be allocated again; a pair counts as existing in either debit/credit
                        ' order.
                        If allocItem.ChangeTracker.State <> DataObject.Models.ObjectState.Deleted Then
                            If allocItem.DebitTransLineID = ItemPrimary.TransLineID AndAlso allocItem.CreditTransLineID = ItemSecondary.TransLineID Then
                                CoreFunctions.ShowErrorMessage("An allocation already exists between the selected lines", "Ledger Allocation")
                                Return True
                            ElseIf allocItem.DebitTransLineID = ItemSecondary.TransLineID AndAlso allocItem.CreditTransLineID = ItemPrimary.TransLineID Then
                                CoreFunctions.ShowErrorMessage("An allocation already exists between the selected lines", "Ledger Allocation")
                                Return True
                            End If
                        End If

                    Next

                    'Get the allocation value 
                    Dim AllocationValue As Decimal = 0
                    ' Takes the smaller outstanding amount by size: primary 100 and secondary -40
                    ' gives -40, the secondary's outstanding; primary 30 and secondary -100 gives
                    ' -30, the primary's outstanding negated. Equal sizes take the primary branch.
                    If Math.Abs(ItemPrimary.Outstanding) > Math.Abs(ItemSecondary.Outstanding) Then
                        AllocationValue = ItemSecondary.Outstanding
                    Else
                        AllocationValue = -ItemPrimary.Outstanding
                    End If

                    'Exit if the main line is fully allocated
                    If AllocationValue = 0 Then
                        CoreFunctions.ShowErrorMessage("The selected line is already fully allocated.", "Ledger Allocation")
                        Return True
                    End If

                    'Create new allocation
                    Using allocationDG As New LedgerAllocation(ConnectionKey)
                        ' Passes the primary line's type, transaction and line IDs first, then the
                        ' secondary line's, followed by the value and the working list.
                        Dim newAllocation As DataObject.Models.tblLedgerAllocation = allocationDG.GetNewLedgerAllocation(ItemPrimary.TransType, ItemPrimary.TransID, ItemPrimary.TransLineID, ItemSecondary.TransType, ItemSecondary.TransID, ItemSecondary.TransLineID, AllocationValue, m_tblLedgerAllocationListTemp)
                    End Using

                    'Work out of paid values 
                    UpdatePaidValues(m_AllocationItemPrimaryList)
                    UpdatePaidValues(m_AllocationItemSecondaryList)

                    ' Paid values are recomputed for both lists before the refresh, because the
                    ' grey shading reads Outstanding from the rebound items.
                    RefreshMainAllocationGrid()
                    RefreshSecondaryAllocationGrid()

                    MyBase.Modified = True
                    Return True
                Catch ex As Exception
                    Throw
                Finally
                    AddHandler dgAllocationItemsPrimary.BeforeCellUpdate, AddressOf dgAllocationItemsPrimary_BeforeCellUpdate
                End Try


            Case "Allocation_RemoveLineAllocation"
                ' Returns True without acting unless a child allocation row (band 1) is active;
                ' band 0 rows are main lines and cannot be removed here.
                If dgAllocationItemsPrimary.ActiveRow Is Nothing Then Return True
                'Only delete secondary allocation lines
                If dgAllocationItemsPrimary.ActiveRow.Band.Index <> 1 Then Return True
                Dim allocItem As DataObject.Models.tblLedgerAllocation = dgAllocationItemsPrimary.ActiveRow.ListObject
                ' The allocation is only flagged Deleted in the working list, so
                ' LedgerAllocationList and UpdatePaidValues drop it at once, while ApplyChanges
                ' still sees it for the merge.
                allocItem.MarkAllAsDeleted()
                'Work out of paid values 
                UpdatePaidValues(m_AllocationItemPrimaryList)
                UpdatePaidValues(m_AllocationItemSecondaryList)
                RefreshMainAllocationGrid()
                RefreshSecondaryAllocationGrid()
                MyBase.Modified = True
                Return True
            Case Else

        End Select
    End Function

    ''' <summary>
    ''' Writes results back in two steps and then closes: ledger paid totals first, then the
    ''' allocation merge; the original allocation list and the ledger rows are not touched before
    ''' this runs.
    ''' </summary>
    Public Overrides Sub ApplyChanges()
        'First, update the ledger items paid values
        For Each ledgerItem In m_LedgerList
            Dim paidValueChanged As Boolean = False

            ' Only sales credits, journals and bank receipts get a new paid value, and only from
            ' the secondary list; other ledger types keep theirs.
            Select Case ledgerItem.TransType
                ' Sales credits are matched by transaction, so the paid values of all their lines
                ' are summed: two credit lines with PaidValue 30 and 20 give the ledger row 50.
                Case Ledger.PostType.SalesCredits
                    Dim paidValueSum As Decimal = 0

                    For Each allocationItem In m_AllocationItemSecondaryList
                        If ledgerItem.TransId = allocationItem.TransID AndAlso allocationItem.TransType = Ledger.PostType.SalesCredits Then
                            paidValueSum += allocationItem.PaidValue
                            paidValueChanged = True
                        End If
                    Next
                    ' A ledger row with no matching item keeps its old value rather than being
                    ' reset to zero.
                    If paidValueChanged Then
                        ledgerItem.PaidValue = paidValueSum
                    End If
                ' Journals and bank receipts are matched line by line through TransLineID.
                Case Ledger.PostType.Journals
                    Dim paidValueSum As Decimal = 0

                    For Each allocationItem In m_AllocationItemSecondaryList
                        If ledgerItem.TransLineID = allocationItem.TransLineID AndAlso allocationItem.TransType = Ledger.PostType.Journals Then
                            paidValueSum += allocationItem.PaidValue
                            paidValueChanged = True
                        End If
                    Next
                    If paidValueChanged Then
                        ledgerItem.PaidValue = paidValueSum
                    End If
                Case Ledger.PostType.BankReceipts
                    Dim paidValueSum As Decimal = 0

                    For Each allocationItem In m_AllocationItemSecondaryList
                        If ledgerItem.TransLineID = allocationItem.TransLineID AndAlso allocationItem.TransType = Ledger.PostType.BankReceipts Then
                            paidValueSum += allocationItem.PaidValue
                            paidValueChanged = True
                        End If
                    Next
                    If paidValueChanged Then
                        ledgerItem.PaidValue = paidValueSum
                    End If
                Case Else
            End Select
        Next

        'Now merge the allocations back to the original lists 
        For Each allocItem In m_tblLedgerAllocationListTemp
            ' Matches the working entry to the original by ID; SingleOrDefault gives Nothing for
            ' an allocation first made on this form and throws if the ID appears twice.
            Dim orgItem As DataObject.Models.tblLedgerAllocation = (From O In m_tblLedgerAllocationList Where O.LedgerAllocationID = allocItem.LedgerAllocationID).SingleOrDefault
            Select Case allocItem.ChangeTracker.State
                ' An original still in New state was never saved, so it is removed outright, while
                ' a saved one is marked deleted; a working entry deleted with no original was both
                ' made and removed here and is simply dropped.
                Case DataObject.Models.ObjectState.Deleted
                    If Not orgItem Is Nothing Then
                        If orgItem.ChangeTracker.State = DataObject.Models.ObjectState.[New] Then
                            'Remove the line completely
                            m_tblLedgerAllocationList.Remove(orgItem)
                        Else
                            orgItem.MarkAllAsDeleted()
                        End If
                    End If
                ' A new working entry is copied field by field into a fresh original object rather
                ' than added itself, keeping the two lists apart; if an original already exists,
                ' only Amount is carried over.
                Case DataObject.Models.ObjectState.[New]
                    If orgItem Is Nothing Then
                        orgItem = New DataObject.Models.tblLedgerAllocation
                        orgItem.Amount = allocItem.Amount
                        orgItem.CreditTransID = allocItem.CreditTransID
                        orgItem.CreditTransLineID = allocItem.CreditTransLineID
                        orgItem.CreditTransType = allocItem.CreditTransType
                        orgItem.DebitTransID = allocItem.DebitTransID
                        orgItem.DebitTransLineID = allocItem.DebitTransLineID
                        orgItem.DebitTransType = allocItem.DebitTransType
                        orgItem.LedgerAllocationID = allocItem.LedgerAllocationID
                        m_tblLedgerAllocationList.Add(orgItem)
                    Else
                        orgItem.Amount = allocItem.Amount
                    End If
                ' For modified entries only Amount is copied, the one field this form edits.
                Case DataObject.Models.ObjectState.Modified
                    orgItem.Amount = allocItem.Amount
                Case Else

            End Select
        Next
        MyBase.Modified = False
        MyBase.Close()
    End Sub

    ''' <summary>
    ''' Turns the edited display value back into the stored Amount: the grid shows the amount from
    ''' the main line's side (see InitializeRow), so when the main line is the credit side the sign
    ''' is flipped, e.g. a shown 25 is stored as -25.
    ''' </summary>
    Private Sub dgAllocationItemsPrimary_AfterCellUpdate(sender As Object, e As Infragistics.Win.UltraWinGrid.CellEventArgs)
        If e.Cell.Column.Key = "AllocationAmount" Then
            Dim tblAllocItem As DataObject.Models.tblLedgerAllocation = CType(e.Cell.Row.ListObject, DataObject.Models.tblLedgerAllocation)
            Dim mainItem As AllocationItem = CType(e.Cell.Row.ParentRow.ListObject, AllocationItem)

            If mainItem.TransLineID = tblAllocItem.DebitTransLineID Then
                tblAllocItem.Amount = e.Cell.Value
            Else
                tblAllocItem.Amount = -e.Cell.Value
            End If

            'Work out of paid values 
            UpdatePaidValues(m_AllocationItemPrimaryList)
            UpdatePaidValues(m_AllocationItemSecondaryList)
            RefreshMainAllocationGrid()
            RefreshSecondaryAllocationGrid()
            MyBase.Modified = True
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds PaidValue from scratch for every item from non-deleted working allocations, adding
    ''' Amount when the item is the debit line and subtracting it when it is the credit line:
    ''' debited by -40 and credited by -10 gives -40 - -10 = -30, and a line with no allocations
    ''' gets 0.
    ''' </summary>
    Private Sub UpdatePaidValues(ByVal AllocationItemList As List(Of AllocationItem))
        For Each AllocationItem In AllocationItemList
            Dim PaidValue As Decimal = 0


            For Each allocItem In m_tblLedgerAllocationListTemp
                If allocItem.ChangeTracker.State <> DataObject.Models.ObjectState.Deleted Then
                    If allocItem.DebitTransLineID = AllocationItem.TransLineID Then
                        PaidValue += allocItem.Amount
                    ElseIf allocItem.CreditTransLineID = AllocationItem.TransLineID Then
                        PaidValue -= allocItem.Amount
                    Else
                    End If
                End If
            Next
            AllocationItem.PaidValue = PaidValue
        Next
    End Sub


    ''' <summary>
    ''' Moving to another main line, or to one of its allocations, refreshes the secondary grid and
    ''' the tool visibility.
    ''' </summary>
    Private Sub dgAllocationItemsPrimary_AfterRowActivate(sender As Object, e As EventArgs) Handles dgAllocationItemsPrimary.AfterRowActivate
        RefreshSecondaryAllocationGrid()
        RefreshMenu()
    End Sub

    ''' <summary>
    ''' Shows Add only when both grids have an active row and the two lines have non-zero
    ''' outstanding amounts of opposite sign, e.g. 100 and -40; 100 and 40, or either at 0, hides
    ''' it. Remove shows only for an active child allocation row.
    ''' </summary>
    Private Sub RefreshMenu()
        Dim AddAllocationVisible As Boolean = True
        If dgAllocationItemsPrimary.ActiveRow Is Nothing OrElse dgAllocationItemsSecondary.ActiveRow Is Nothing Then
            AddAllocationVisible = False
        Else
            Dim ItemPrimary As AllocationItem
            If dgAllocationItemsPrimary.ActiveRow.Band.Index = 0 Then
                ItemPrimary = CType(dgAllocationItemsPrimary.ActiveRow.ListObject, AllocationItem)
            Else
                ItemPrimary = CType(dgAllocationItemsPrimary.ActiveRow.ParentRow.ListObject, AllocationItem)
            End If
            Dim ItemSecondary As AllocationItem = CType(dgAllocationItemsSecondary.ActiveRow.ListObject, AllocationItem)

            If ItemPrimary.Outstanding = 0 OrElse ItemSecondary.Outstanding = 0 Then
                AddAllocationVisible = False
            ElseIf Math.Sign(ItemPrimary.Outstanding) = Math.Sign(ItemSecondary.Outstanding) Then
                AddAllocationVisible = False
            End If
        End If
        SetToolVisibility("Allocation_AddLineAllocation", AddAllocationVisible)

        If dgAllocationItemsPrimary.ActiveRow Is Nothing OrElse dgAllocationItemsPrimary.ActiveRow.Band.Index <> 1 Then
            SetToolVisibility("Allocation_RemoveLineAllocation", False)
        Else
            SetToolVisibility("Allocation_RemoveLineAllocation", True)
        End If
    End Sub

    ''' <summary>
    ''' Checks an edit to a child allocation's amount before it is stored; any failure shows a
    ''' message and cancels the edit, leaving the cell and the stored Amount as they were.
    ''' </summary>
    Private Sub dgAllocationItemsPrimary_BeforeCellUpdate(sender As Object, e As Infragistics.Win.UltraWinGrid.BeforeCellUpdateEventArgs)
        If e.Cell.Column.Key = "AllocationAmount" Then
            ' Zero is refused because removing the line is the way to clear an allocation.
            If e.NewValue = 0 Then
                CoreFunctions.ShowErrorMessage("Allocation line value cannot be zero. Please delete the allocation line instead.", "Ledger Allocation")
                e.Cancel = True
                Exit Sub
            End If
            'Get the main item and the Allocation Item 
            Dim allocationRow As UltraGridRow = e.Cell.Row
            ' The edited row is a child allocation row, so its parent holds the main line.
            Dim mainRow As UltraGridRow = allocationRow.ParentRow
            Dim mainItem As AllocationItem = CType(mainRow.ListObject, AllocationItem)
            Dim allocItem As DataObject.Models.tblLedgerAllocation = CType(allocationRow.ListObject, DataObject.Models.tblLedgerAllocation)

            'Find the correct item in the secondary list
            Dim secondaryTransLineID As Guid
            ' The counterpart is whichever side of the allocation the main line is not.
            If mainItem.TransLineID = allocItem.CreditTransLineID Then
                secondaryTransLineID = allocItem.DebitTransLineID
            Else
                secondaryTransLineID = allocItem.CreditTransLineID
            End If

            ' Single throws unless exactly one secondary item has that line ID, so the counterpart
            ' must be in the secondary list.
            Dim SecondaryItem As AllocationItem = (From O In m_AllocationItemSecondaryList Where O.TransLineID = secondaryTransLineID).Single

            'Negative is credit and positive is debit
            'Both must have an existing paid value (outstanding). The new value must reduce the paid value by the same sign. 
            If mainItem.LineValue = 0 Then
                CoreFunctions.ShowErrorMessage("Cannot allocate against zero value line.", "Ledger Allocation")
                e.Cancel = True
                Exit Sub
            End If
            Dim currentPaidValue As Decimal

            ' Projects the main line's paid value with the new amount in place of the stored one;
            ' for a main debit line with PaidValue -40 from one allocation of -40 edited to -25,
            ' this gives -40 + -25 - -40 = -25.
            If mainItem.TransLineID = allocItem.CreditTransLineID Then
                currentPaidValue = mainItem.PaidValue - e.NewValue + allocItem.Amount
            Else
                currentPaidValue = mainItem.PaidValue + e.NewValue - allocItem.Amount
            End If

            ' A positive main line takes only negative allocation values, and its projected
            ' outstanding may not drop below zero: LineValue 100 with the edit above gives 100 +
            ' -25 = 75, allowed, whereas an edit to -120 gives -20 and is refused.
            If mainItem.LineValue > 0 Then
                If e.NewValue > 0 Then
                    CoreFunctions.ShowErrorMessage("Allocation line value must be less than 0.", "Ledger Allocation")
                    e.Cancel = True
                    Exit Sub
                ElseIf mainItem.LineValue + currentPaidValue < 0 Then
                    CoreFunctions.ShowErrorMessage("Total line allocations must not exceed value of the line.", "Ledger Allocation")
                    e.Cancel = True
                    Exit Sub
                End If
            End If

            ' A negative main line mirrors this: only positive values are accepted, and projected
            ' outstanding may not rise above zero.
            If mainItem.LineValue < 0 Then
                If e.NewValue < 0 Then
                    CoreFunctions.ShowErrorMessage("Allocation line value must be greater than 0.", "Ledger Allocation")
                    e.Cancel = True
                    Exit Sub
                ElseIf mainItem.LineValue + currentPaidValue > 0 Then
                    CoreFunctions.ShowErrorMessage("Total line allocations must not exceed value of the line.", "Ledger Allocation")
                    e.Cancel = True
                    Exit Sub
                End If
            End If

            'Now check the secondary 
            Dim secondaryCurrentPaidValue As Decimal
            ' Projects the counterpart's paid value: when it is the credit side, the stored Amount
            ' changes by NewValue - Amount and that change is subtracted, e.g. PaidValue 40 from
            ' an allocation of -40 edited to -25 gives 40 - 15 = 25.
            If SecondaryItem.TransLineID = allocItem.CreditTransLineID Then
                secondaryCurrentPaidValue = SecondaryItem.PaidValue - (e.NewValue - allocItem.Amount)
            Else
                secondaryCurrentPaidValue = SecondaryItem.PaidValue - (e.NewValue + allocItem.Amount)
            End If
            If SecondaryItem.LineValue > 0 Then
                If SecondaryItem.LineValue + secondaryCurrentPaidValue < 0 Then
                    CoreFunctions.ShowErrorMessage("Total line allocations must not exceed value of the line.", "Ledger Allocation")
                    e.Cancel = True
                    Exit Sub
                End If
            End If
            ' The counterpart has no sign rule on the value, only the bound: with LineValue -40,
            ' the result 25 leaves -15 and is allowed, while an edit to -60 gives PaidValue 60 and
            ' outstanding 20 and is refused.
            If SecondaryItem.LineValue < 0 Then
                If SecondaryItem.LineValue + secondaryCurrentPaidValue > 0 Then
                    CoreFunctions.ShowErrorMessage("Total line allocations must not exceed value of the line.", "Ledger Allocation")
                    e.Cancel = True
                    Exit Sub
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' For child allocation rows only: shows the amount from the main line's side, negated when the
    ''' main line is the credit side, and fills TransType, TransNo and TransLineNo with the
    ''' counterpart's values so the row names the line it is paired with; Single throws if that line
    ''' is missing from the secondary list.
    ''' </summary>
    Private Sub dgAllocationItemsPrimary_InitializeRow(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles dgAllocationItemsPrimary.InitializeRow
        If e.Row.Band.Index = 1 Then
            Dim allocItem As DataObject.Models.tblLedgerAllocation = e.Row.ListObject
            Dim mainItem As AllocationItem = CType(e.Row.ParentRow.ListObject, AllocationItem)
            Dim SecondaryTransLineID As Guid
            If allocItem.CreditTransLineID = mainItem.TransLineID Then
                SecondaryTransLineID = allocItem.DebitTransLineID
                e.Row.Cells("AllocationAmount").Value = -allocItem.Amount
            Else
                SecondaryTransLineID = allocItem.CreditTransLineID
                e.Row.Cells("AllocationAmount").Value = allocItem.Amount
            End If
            Dim SecondaryItem As AllocationItem = (From O In m_AllocationItemSecondaryList Where O.TransLineID = SecondaryTransLineID).Single
            e.Row.Cells("TransType").Value = SecondaryItem.TransType
            e.Row.Cells("TransNo").Value = SecondaryItem.TransNo
            e.Row.Cells("TransLineNo").Value = SecondaryItem.TransLineNo
        End If
    End Sub

    ''' <summary>
    ''' Choosing a secondary line only changes which tools are visible.
    ''' </summary>
    Private Sub dgAllocationItemsSecondary_AfterRowActivate(sender As Object, e As EventArgs) Handles dgAllocationItemsSecondary.AfterRowActivate
        RefreshMenu()
    End Sub
End Class
