' A modal form for editing one credit line and, when detailed allocation is enabled, the ledger
' allocations that tie it to lines of one invoice. A caller picks a Display overload, which fills
' the controls from the credit line, applies the finance and education parameters, wires change
' handlers and shows the form as a dialog. While it is open, the ribbon tools add allocations to,
' and remove them from, AllocationList, and the two grids' InitializeRow handlers hide rows and
' fill in line numbers. ApplyChanges validates the list against the invoice lines and the entered
' value, then writes the edits back to the credit line and raises CreditLineModifed. Display must
' run first, because every other method reads m_tblDLCreditLine.
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4
Public Class frmEnterManualCreditLine
    Inherits Tortenix.Dashboard.frmEditBase

    ''' <summary>
    ''' Raised by ApplyChanges with the edited credit line, plus the allocation list when
    ''' UseDetailedAllocation is on or Nothing when it is off.
    ''' </summary>
    Public Event CreditLineModifed(tblDLCreditLine As tblDLCreditLine, InvoiceAllocationMap As List(Of tblLedgerAllocation))

    Private m_tblDLCreditLine As tblDLCreditLine
    ''' <summary>
    ''' Starts empty; the three-argument Display replaces it with the caller's list, and ToolClick,
    ''' ApplyChanges and both grids then work on that shared instance.
    ''' </summary>
    Private AllocationList As List(Of tblLedgerAllocation) = New List(Of tblLedgerAllocation)


    ''' <summary>
    ''' Set only by the three-argument Display when an invoice is passed; the allocation checks in
    ''' ApplyChanges and the line numbers in the allocation grid are skipped while it is Nothing.
    ''' </summary>
    Private m_tblDLInvoice As tblDLInvoice


    Public Enum DisplayType
        NewCreditLine
        MaintainCreditLine
    End Enum

#Region "Base Overrides"
    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "EnterManualCreditLine"
    End Sub


    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' The combos are filled here so that Display can later select values in them.
        ComboLookup.LookupLedgerCode(cbxLedgerCode)
        ComboLookup.LookupFunding(cbxChargeCategory)
        ComboLookup.LookupDepartment(cbxDepartment)

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Returns True for the two "Allocation_" keys and False for any other key, and also False when
    ''' a duplicate allocation is refused.
    ''' </summary>
    Public Overrides Function ToolClick(e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) As Boolean
        Select Case e.Tool.Key
            Case "Allocation_AddAllocation"
                ' Nothing happens until the user activates a visible invoice line; the
                ' three-argument Display clears ActiveRow so that no line starts out selected.
                If dgInvoiceLines.ActiveRow IsNot Nothing Then
                    If Not dgInvoiceLines.ActiveRow.Hidden Then
                        Dim tblDLInvoiceLine As tblDLInvoiceLine = dgInvoiceLines.ActiveRow.ListObject
                        Dim DebitExists As Boolean = False
                        ' An allocation for the same credit line and invoice line pair is refused,
                        ' so each pair appears at most once in the list.
                        For Each objMap As tblLedgerAllocation In AllocationList
                            If m_tblDLCreditLine.TransLineID = objMap.CreditTransLineID AndAlso tblDLInvoiceLine.TransLineID = objMap.DebitTransLineID Then
                                CoreFunctions.ShowErrorMessage("There already exists an allocation for this credit line, invoice line combination. Please update the existing one.", "Allocation")
                                Return False
                            Else
                                DebitExists = True
                            End If
                        Next
                        If DebitExists OrElse AllocationList.Count = 0 Then
                            Dim objLedgerAllocation As New tblLedgerAllocation
                            objLedgerAllocation.CreditTransLineID = m_tblDLCreditLine.TransLineID
                            ' Allocates the line's whole outstanding amount as a negative value:
                            ' with LineValue 100 and PaidValue -40 the sum is 60, so Amount is
                            ' -60.
                            objLedgerAllocation.Amount = -(tblDLInvoiceLine.LineValue + tblDLInvoiceLine.PaidValue)
                            objLedgerAllocation.DebitTransLineID = tblDLInvoiceLine.TransLineID
                            objLedgerAllocation.CreditTransID = m_tblDLCreditLine.TransId
                            objLedgerAllocation.CreditTransType = 120
                            objLedgerAllocation.DebitTransID = tblDLInvoiceLine.TransID
                            objLedgerAllocation.DebitTransType = 110
                            AllocationList.Add(objLedgerAllocation)
                        End If
                        ' Rebinding runs InitializeRow for every allocation row; the loop below
                        ' then also stamps the new row with the invoice line's number.
                        dgAllocations.DataBind()

                        For Each Alloc As Infragistics.Win.UltraWinGrid.UltraGridRow In dgAllocations.Rows
                            Dim tblAlloc As tblLedgerAllocation = Alloc.ListObject
                            If tblAlloc.DebitTransLineID = tblDLInvoiceLine.TransLineID Then
                                Alloc.Cells("TransLineNo").Value = tblDLInvoiceLine.TransLineNo
                            End If
                        Next
                        Modified = True
                    End If
                End If
                Return True
            Case "Allocation_RemoveAllocation"
                If dgAllocations.ActiveRow IsNot Nothing Then
                    ' Removes the bound object itself from the list, so the row disappears once
                    ' the grid is rebound.
                    AllocationList.Remove(dgAllocations.ActiveRow.ListObject)
                    dgAllocations.DataBind()
                End If
                Modified = True
                Return True
            Case Else
                Return False
        End Select
    End Function


    ''' <summary>
    ''' Edits only the credit line's own fields: this overload merges no ribbon, binds no invoice
    ''' lines and leaves AllocationList empty.
    ''' </summary>
    Public Overloads Sub Display(tblDLCreditLine As tblDLCreditLine)

        m_tblDLCreditLine = tblDLCreditLine
        cbxLedgerCode.Value = m_tblDLCreditLine.LedgerCodeID

        txtNarrative.Text = m_tblDLCreditLine.Narrative

        txtLineValue.Value = m_tblDLCreditLine.GoodsValue

        cbxDepartment.Value = m_tblDLCreditLine.Department
        cbxChargeCategory.Value = m_tblDLCreditLine.Funding


        ' The finance parameters decide whether the value mask accepts a leading minus sign.
        Dim pfinParameterRecord As tblParameterFinance = ParameterFinance.tblParameterFinance(Common.ConnectionKey)
        If pfinParameterRecord.AllowNegativePostings = True Then
            ' A mask of 6 integer and 2 decimal digits allows values up to 999999.99, and the
            ' leading minus permits negative entry.
            txtLineValue.MaskInput = "{currency:-6.2}"
        Else
            txtLineValue.MaskInput = "{currency:6.2}"
        End If
        pfinParameterRecord = Nothing

        ' When departments or funding are turned off, both the caption and the combo for that
        ' field are hidden.
        Dim fedParameterRecord As tblParameterEducation = ParameterEducation.tblParameterEducation(Common.ConnectionKey)
        If fedParameterRecord.UseDepartment = False Then
            txtDepartment.Visible = False
            cbxDepartment.Visible = False
        End If
        If fedParameterRecord.UseFunding = False Then
            txtChargeCategory.Visible = False
            cbxChargeCategory.Visible = False
        End If
        fedParameterRecord = Nothing

        ' Handlers are attached only after the controls have been filled, so loading values does
        ' not set Modified.
        AddHandlers()
        ShowDialog()

    End Sub

    Public Overloads Sub Display(drDLCreditLine As tblDLCreditLine, tblDLInvoice As tblDLInvoice, ListOfAllocations As List(Of tblLedgerAllocation))

        m_tblDLCreditLine = drDLCreditLine
        ' Adding to and removing from AllocationList changes the caller's own list instance.
        AllocationList = ListOfAllocations

        txtNarrative.Text = m_tblDLCreditLine.Narrative
        txtLineValue.Value = m_tblDLCreditLine.GoodsValue

        Dim pfinParameterRecord As tblParameterFinance = ParameterFinance.tblParameterFinance(Common.ConnectionKey)
        If pfinParameterRecord.AllowNegativePostings = True Then
            txtLineValue.MaskInput = "{currency:-6.2}"
        Else
            txtLineValue.MaskInput = "{currency:6.2}"
        End If
        pfinParameterRecord = Nothing

        Dim fedParameterRecord As tblParameterEducation = ParameterEducation.tblParameterEducation(Common.ConnectionKey)
        If fedParameterRecord.UseDepartment = False Then
            cbxDepartment.Visible = False
        End If
        If fedParameterRecord.UseFunding = False Then
            cbxChargeCategory.Visible = False
        End If
        fedParameterRecord = Nothing

        ' Brings in the tbAllocations tools; the keys ToolClick handles carry this "Allocation_"
        ' prefix.
        Dim TemporaryRibbonTab As Infragistics.Win.UltraWinToolbars.RibbonTab = AddRibbonTab("Home", "Home", True)
        CoreFunctions.MergeRibbon("Allocation_", TemporaryRibbonTab, tbAllocations, 0)

        If tblDLInvoice IsNot Nothing Then
            m_tblDLInvoice = tblDLInvoice
            bsInvoiceLines.DataSource = m_tblDLInvoice.tblDLInvoiceLines
        End If
        ' The allocation grid is bound to the whole list; its InitializeRow handler hides rows
        ' that belong to other credit lines.
        bsAllocation.DataSource = AllocationList
        dgInvoiceLines.ActiveRow = Nothing
        AddHandlers()
        ShowDialog()

    End Sub


#End Region

#Region "Form Events"

    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Modified = True
    End Sub

    Private Sub AddHandlers()
        AddHandler txtLineValue.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxLedgerCode.ValueChanged, AddressOf FormDataChanged
        AddHandler txtNarrative.TextChanged, AddressOf FormDataChanged
        AddHandler cbxChargeCategory.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxDepartment.ValueChanged, AddressOf FormDataChanged

        ' Edits in the allocation grid count as changes only when detailed allocation is enabled.
        If ParameterFinance.tblParameterFinance(Common.ConnectionKey).UseDetailedAllocation = True Then
            AddHandler dgAllocations.AfterRowUpdate, AddressOf FormDataChanged
        End If
    End Sub

    ''' <summary>
    ''' Each failed check shows a message and exits early, so the credit line stays unchanged and
    ''' the form stays open.
    ''' </summary>
    Public Overrides Sub ApplyChanges()

        If ParameterFinance.tblParameterFinance(Common.ConnectionKey).UseDetailedAllocation = True Then
            If m_tblDLInvoice IsNot Nothing Then
                'Validate the newly allocated values against the outstanding amounts
                Dim AllocatedAmount As Decimal
                For Each objInvoiceLine As tblDLInvoiceLine In m_tblDLInvoice.tblDLInvoiceLines
                    ' Paid value plus this line's allocations must not exceed the line's value in
                    ' magnitude: with LineValue 100, PaidValue -40 and allocations of -60 the
                    ' total is -100, which passes, while a further -10 gives 110 and fails.
                    AllocatedAmount = objInvoiceLine.PaidValue 'Start with the paid value
                    For Each objAllocations As tblLedgerAllocation In AllocationList
                        If objAllocations.DebitTransLineID = objInvoiceLine.TransLineID Then
                            AllocatedAmount += objAllocations.Amount
                        End If
                    Next

                    If Math.Abs(AllocatedAmount) > Math.Abs(objInvoiceLine.LineValue) Then
                        CoreFunctions.ShowErrorMessage("You cannot allocate more to an invoice line than the invoice line is worth", "Allocation")
                        Exit Sub
                    End If

                Next

                For Each objInvoiceLine As tblDLInvoiceLine In m_tblDLInvoice.tblDLInvoiceLines
                    ' Starts from the outstanding amount, adds allocations from other credit
                    ' lines, then adds only the first allocation from this credit line.
                    AllocatedAmount = objInvoiceLine.LineValue + objInvoiceLine.PaidValue
                    'Readjust the starting value to take into account any allocations from different credit lines
                    For Each objAllocations As tblLedgerAllocation In AllocationList
                        If objAllocations.DebitTransLineID = objInvoiceLine.TransLineID AndAlso objAllocations.CreditTransLineID <> m_tblDLCreditLine.TransLineID Then
                            AllocatedAmount += objAllocations.Amount
                        End If
                    Next
                    For Each objAllocations As tblLedgerAllocation In AllocationList
                        If objAllocations.DebitTransLineID = objInvoiceLine.TransLineID AndAlso objAllocations.CreditTransLineID = m_tblDLCreditLine.TransLineID Then
                            AllocatedAmount += objAllocations.Amount
                            Exit For
                        End If
                    Next
                    ' Rejects a total that has crossed zero against the line's sign: 100 - 40 =
                    ' 60, then -30 from another credit line gives 30, and -50 from this credit
                    ' line gives -20, which is below zero while LineValue is above zero.
                    If (AllocatedAmount > 0 AndAlso objInvoiceLine.LineValue < 0) Or (AllocatedAmount < 0 AndAlso objInvoiceLine.LineValue > 0) Then
                        CoreFunctions.ShowErrorMessage("You cannot allocate to an invoice line that has no outstanding balance", "Allocation")
                        Exit Sub
                    End If
                Next

                'Check that the total allocated against this credit line does not exceed the credit line value
                Dim AllocatedCreditAmount As Decimal
                ' Allocation amounts are negative, so their negated sum is the credit already
                ' used; with allocations of -60 and -30 that is 90, and an entered value of 80 is
                ' refused.
                For Each objAllocations As tblLedgerAllocation In AllocationList
                    If objAllocations.CreditTransLineID = m_tblDLCreditLine.TransLineID Then
                        AllocatedCreditAmount += objAllocations.Amount
                    End If
                Next

                If -AllocatedCreditAmount > txtLineValue.Value Then
                    CoreFunctions.ShowErrorMessage("The Credit line value cannot be less than the total allocated values", "Allocations")
                    Exit Sub
                End If

            End If
        End If

        ' Reached only when detailed allocation is off, no invoice was given, or every check above
        ' has passed.
        With m_tblDLCreditLine
            .LedgerCodeID = cbxLedgerCode.Value
            .GoodsValue = txtLineValue.Value
            .Narrative = txtNarrative.Text
            ' The VAT code always comes from the finance parameters, since the form has no control
            ' for it.
            .VATCode = ParameterFinance.tblParameterFinance(Common.ConnectionKey).VATCode
            .Funding = cbxChargeCategory.Value
            .Department = cbxDepartment.Value
        End With

        If ParameterFinance.tblParameterFinance(Common.ConnectionKey).UseDetailedAllocation = True Then
            RaiseEvent CreditLineModifed(m_tblDLCreditLine, AllocationList)
        Else
            RaiseEvent CreditLineModifed(m_tblDLCreditLine, Nothing)
        End If

        ' Cleared before closing, so the form no longer counts as holding unsaved edits.
        Modified = False
        Me.Close()

    End Sub

#End Region

    ''' <summary>
    ''' Hides invoice lines whose absolute line and paid values match, and lines cleared to exactly
    ''' zero by an allocation from another credit line, e.g. 100 - 40 - 60 = 0.
    ''' </summary>
    Private Sub dgInvoiceLines_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles dgInvoiceLines.InitializeRow

        For Each objLedgerAllocation As tblLedgerAllocation In AllocationList

            Dim l_tblDLInvoiceLine As tblDLInvoiceLine = e.Row.ListObject

            If Not Math.Abs(l_tblDLInvoiceLine.LineValue) = Math.Abs(l_tblDLInvoiceLine.PaidValue) Then

                If objLedgerAllocation.DebitTransLineID = l_tblDLInvoiceLine.TransLineID Then
                    If (l_tblDLInvoiceLine.LineValue + l_tblDLInvoiceLine.PaidValue + objLedgerAllocation.Amount = 0) AndAlso (objLedgerAllocation.CreditTransLineID <> m_tblDLCreditLine.TransLineID) Then
                        e.Row.Hidden = True
                        Exit For
                    Else
                        ' A later allocation can still hide the row, because the loop continues
                        ' until a hiding match makes it exit.
                        e.Row.Hidden = False
                    End If

                End If
            Else
                e.Row.Hidden = True
            End If
        Next

        ' With an empty list the loop above never runs, so fully paid lines are hidden here
        ' instead.
        If AllocationList.Count = 0 Then
            Dim l_tblDLInvoiceLine As tblDLInvoiceLine = e.Row.ListObject
            If Math.Abs(l_tblDLInvoiceLine.LineValue) = Math.Abs(l_tblDLInvoiceLine.PaidValue) Then
                e.Row.Hidden = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Shows only this credit line's allocations and fills each visible row's TransLineNo from the
    ''' matching invoice line when an invoice is loaded.
    ''' </summary>
    Private Sub dgInvoiceAllocations_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles dgAllocations.InitializeRow
        Dim tblLedgerAllocation As tblLedgerAllocation = e.Row.ListObject
        If tblLedgerAllocation.CreditTransLineID <> m_tblDLCreditLine.TransLineID Then
            e.Row.Hidden = True
        ElseIf m_tblDLInvoice IsNot Nothing Then
            For Each objInvoiceLine As tblDLInvoiceLine In m_tblDLInvoice.tblDLInvoiceLines
                If tblLedgerAllocation.DebitTransLineID = objInvoiceLine.TransLineID Then
                    e.Row.Cells("TransLineNo").Value = objInvoiceLine.TransLineNo
                End If
            Next

        End If
    End Sub

End Class
