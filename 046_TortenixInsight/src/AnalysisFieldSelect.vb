' Lets the user choose table and field pairs in one of three modes: a nine-line name-and-address
' block, a single data-fields line held in pnlLine10, or an order-by list. Candidate fields are
' kept in tblAvailableFields and shown through a view that hides rows flagged as allocated.
' Placing a field on a line adds a label whose Name is "table_field"; reading a line back splits
' that Name at the first underscore. Order-by choices live in tblOrderByFields, bound directly to
' dgOrderBy. Callers fill the available fields, set FieldSelectMode, then load or auto-fill the
' lines and read them back through the Get methods.
Imports Tortenix.CoreV4

Public Class AnalysisFieldSelect
    ''' <summary>
    ''' The numeric values double as tab indexes: the FieldSelectMode setter selects Tabs(0),
    ''' Tabs(1) or Tabs(2) for NameAndAddress, DataFields and OrderBy respectively.
    ''' </summary>
    Public Enum FieldSelectModeEnum
        NameAndAddress = 0
        DataFields = 1
        OrderBy = 2
    End Enum


#Region "Accesor Methods"
    Private m_FieldSelectMode As FieldSelectModeEnum
    Public Property FieldSelectMode() As FieldSelectModeEnum
        Set(ByVal value As FieldSelectModeEnum)
            m_FieldSelectMode = value
            Select Case m_FieldSelectMode
                Case FieldSelectModeEnum.DataFields
                    tabWizard.Tabs(1).Selected = True
                    btnLine1Add.Visible = False
                    btnLine1Minus.Visible = False

                    btnLine2Add.Visible = True
                    btnLine2Minus.Visible = True
                    btnLine3Add.Visible = False
                    btnLine3Minus.Visible = False
                    btnLine4Add.Visible = False
                    btnLine4Minus.Visible = False
                    btnLine5Add.Visible = False
                    btnLine5Minus.Visible = False
                    btnLine6Add.Visible = False
                    btnLine6Minus.Visible = False
                    btnLine7Add.Visible = False
                    btnLine7Minus.Visible = False
                    btnLine8Add.Visible = False
                    btnLine8Minus.Visible = False
                    btnLine9Add.Visible = False
                    btnLine9Minus.Visible = False
                    btnAuto.Visible = False

                Case FieldSelectModeEnum.NameAndAddress
                    tabWizard.Tabs(0).Selected = True
                    btnLine1Add.Visible = True
                    btnLine1Minus.Visible = True
                    btnLine2Add.Visible = True
                    btnLine2Minus.Visible = True
                    btnLine3Add.Visible = True
                    btnLine3Minus.Visible = True
                    btnLine4Add.Visible = True
                    btnLine4Minus.Visible = True
                    btnLine5Add.Visible = True
                    btnLine5Minus.Visible = True
                    btnLine6Add.Visible = True
                    btnLine6Minus.Visible = True
                    btnLine7Add.Visible = True
                    btnLine7Minus.Visible = True
                    btnLine8Add.Visible = True
                    btnLine8Minus.Visible = True
                    btnLine9Add.Visible = True
                    btnLine9Minus.Visible = True
                    btnAuto.Visible = True

                Case FieldSelectModeEnum.OrderBy
                    tabWizard.Tabs(2).Selected = True
                    btnLine1Add.Visible = False
                    btnLine1Minus.Visible = False

                    btnLine2Add.Visible = True
                    btnLine2Minus.Visible = True
                    btnLine3Add.Visible = False
                    btnLine3Minus.Visible = False
                    btnLine4Add.Visible = False
                    btnLine4Minus.Visible = False
                    btnLine5Add.Visible = False
                    btnLine5Minus.Visible = False
                    btnLine6Add.Visible = False
                    btnLine6Minus.Visible = False
                    btnLine7Add.Visible = False
                    btnLine7Minus.Visible = False
                    btnLine8Add.Visible = False
                    btnLine8Minus.Visible = False
                    btnLine9Add.Visible = False
                    btnLine9Minus.Visible = False
                    btnAuto.Visible = False

            End Select
        End Set
        Get
            Return m_FieldSelectMode
        End Get
    End Property
#End Region


#Region "Initialisation"
    ''' <summary>
    ''' Holds every candidate field with a FieldAllocated flag; the grid view, AutoAllocateField,
    ''' DeAllocateField and AutoSetup all read or write this one table.
    ''' </summary>
    Private tblAvailableFields As New DataTable
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        tblAvailableFields.Columns.Add(New DataColumn("TableName"))
        tblAvailableFields.Columns.Add(New DataColumn("FieldName"))
        tblAvailableFields.Columns.Add(New DataColumn("FieldAllocated", GetType(Boolean)))
        ' The view shows only rows whose flag is False, sorted by table then field, so setting a
        ' row's flag to True removes it from the grid without deleting it from the table.
        dgAvailableFields.DataSource = New DataView(tblAvailableFields, "FieldAllocated=0", "TableName,FieldName", DataViewRowState.CurrentRows)
        ' The flag column stays in the view so the filter can use it, but it is not shown.
        dgAvailableFields.DisplayLayout.Bands(0).Columns("FieldAllocated").Hidden = True
        dgAvailableFields.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        ' Columns 0 and 1 are TableName and FieldName, in the order they were added above.
        dgAvailableFields.DisplayLayout.Bands(0).Columns(0).Header.Caption = "Table"
        dgAvailableFields.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Field"
        dgAvailableFields.DisplayLayout.Bands(0).Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
        dgAvailableFields.DisplayLayout.Bands(0).Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect

        ' tblOrderByFields is declared further down, but field initialisers run before the
        ' constructor body, so the table already exists here.
        tblOrderByFields.Columns.Add(New DataColumn("TableName"))
        tblOrderByFields.Columns.Add(New DataColumn("FieldName"))
        ' Bound without a view, so rows show in insertion order and the same field can appear more
        ' than once.
        dgOrderBy.DataSource = tblOrderByFields
        dgOrderBy.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        dgOrderBy.DisplayLayout.Bands(0).Columns(0).Header.Caption = "Table"
        dgOrderBy.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Field"
        dgOrderBy.DisplayLayout.Bands(0).Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
        dgOrderBy.DisplayLayout.Bands(0).Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
    End Sub

    ''' <summary>
    ''' Only empties the candidate list; labels already placed on the lines are left as they are.
    ''' </summary>
    Public Sub ClearAvailableFields()
        tblAvailableFields.Rows.Clear()
    End Sub

    Public Sub AddAvailableField(ByVal TableName As String, ByVal FieldName As String)
        ' New rows start unallocated, so they appear in the grid straight away.
        tblAvailableFields.Rows.Add(New Object() {TableName, FieldName, False})
    End Sub
#End Region

#Region "Name and Address Block Logic"
    Private Sub chkName_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkName.CheckedChanged
        btnLine1Add.Enabled = chkName.Checked
        btnLine1Minus.Enabled = chkName.Checked
        pnlLine1.Enabled = chkName.Checked
    End Sub

    Private Sub chkJobTitle_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkJobTitle.CheckedChanged
        btnLine2Add.Enabled = chkJobTitle.Checked
        btnLine2Minus.Enabled = chkJobTitle.Checked
        pnlLine2.Enabled = chkJobTitle.Checked
    End Sub

    Private Sub chkBusinessName_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBusinessName.CheckedChanged
        btnLine3Add.Enabled = chkBusinessName.Checked
        btnLine3Minus.Enabled = chkBusinessName.Checked
        pnlLine3.Enabled = chkBusinessName.Checked
    End Sub

    Private Sub chkCountry_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCountry.CheckedChanged
        btnLine9Add.Enabled = chkCountry.Checked
        btnLine9Minus.Enabled = chkCountry.Checked
        pnlLine9.Enabled = chkCountry.Checked
    End Sub

    ''' <summary>
    ''' One handler serves all nine add buttons. It takes the field from the grid's active row and
    ''' does nothing when no row is active.
    ''' </summary>
    Private Sub btnLineAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLine9Add.Click, btnLine8Add.Click, btnLine7Add.Click, btnLine6Add.Click, btnLine5Add.Click, btnLine4Add.Click, btnLine3Add.Click, btnLine2Add.Click, btnLine1Add.Click
        If Not (dgAvailableFields.ActiveRow Is Nothing) Then
            'Get Field Name
            Dim FieldName As String = dgAvailableFields.ActiveRow.Cells("FieldName").Value
            Dim TableName As String = dgAvailableFields.ActiveRow.Cells("TableName").Value

            ' Dispatches on the button's Name string, so renaming a button in the designer
            ' silently stops its case from matching.
            Select Case sender.Name
                Case "btnLine1Add"
                    AllocateField(pnlLine1, TableName, FieldName)
                Case "btnLine2Add"
                    Select Case FieldSelectMode
                        Case FieldSelectModeEnum.DataFields
                            AllocateField(pnlLine10, TableName, FieldName)
                        Case FieldSelectModeEnum.NameAndAddress
                            AllocateField(pnlLine2, TableName, FieldName)
                        Case FieldSelectModeEnum.OrderBy
                            ' Order-by rows are added without a duplicate check, so the same field
                            ' can be chosen twice.
                            Dim NewRow As DataRow = tblOrderByFields.NewRow
                            NewRow("FieldName") = FieldName
                            NewRow("TableName") = TableName
                            tblOrderByFields.Rows.Add(NewRow)
                    End Select
                Case "btnLine3Add"
                    AllocateField(pnlLine3, TableName, FieldName)
                Case "btnLine4Add"
                    AllocateField(pnlLine4, TableName, FieldName)
                Case "btnLine5Add"
                    AllocateField(pnlLine5, TableName, FieldName)
                Case "btnLine6Add"
                    AllocateField(pnlLIne6, TableName, FieldName)
                Case "btnLine7Add"
                    AllocateField(pnlLine7, TableName, FieldName)
                Case "btnLine8Add"
                    AllocateField(pnlLine8, TableName, FieldName)
                Case "btnLine9Add"
                    AllocateField(pnlLine9, TableName, FieldName)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Minus buttons remove the last label on the line, not a selected one; in OrderBy mode they
    ''' remove the order-by grid's active row instead.
    ''' </summary>
    Private Sub btnLineMinus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLine9Minus.Click, btnLine8Minus.Click, btnLine7Minus.Click, btnLine6Minus.Click, btnLine5Minus.Click, btnLine4Minus.Click, btnLine3Minus.Click, btnLine2Minus.Click, btnLine1Minus.Click
        Select Case sender.Name
            Case "btnLine1Minus"
                DeAllocateField(pnlLine1)
            Case "btnLine2Minus"
                Select Case FieldSelectMode
                    Case FieldSelectModeEnum.DataFields
                        DeAllocateField(pnlLine10)
                    Case FieldSelectModeEnum.NameAndAddress
                        DeAllocateField(pnlLine2)
                    Case FieldSelectModeEnum.OrderBy
                        If Not dgOrderBy.DisplayLayout.ActiveRow Is Nothing Then
                            ' ListObject of a bound row is its DataRowView, and the late-bound
                            ' "row" member resolves to the underlying DataRow, which is what
                            ' Rows.Remove needs.
                            tblOrderByFields.Rows.Remove(dgOrderBy.DisplayLayout.ActiveRow.ListObject.row)
                        End If
                End Select
            Case "btnLine3Minus"
                DeAllocateField(pnlLine3)
            Case "btnLine4Minus"
                DeAllocateField(pnlLine4)
            Case "btnLine5Minus"
                DeAllocateField(pnlLine5)
            Case "btnLine6Minus"
                DeAllocateField(pnlLIne6)
            Case "btnLine7Minus"
                DeAllocateField(pnlLine7)
            Case "btnLine8Minus"
                DeAllocateField(pnlLine8)
            Case "btnLine9Minus"
                DeAllocateField(pnlLine9)
        End Select
    End Sub

    ''' <summary>
    ''' Appends a label for the field to the end of the panel, positioned after the labels already
    ''' there. A field already on that line is skipped, and any exception is swallowed, so a failure
    ''' leaves the line unchanged. It does not touch FieldAllocated; callers that need the flag set
    ''' do it themselves.
    ''' </summary>
    Private Sub AllocateField(ByVal pnl As Panel, ByVal tblName As String, ByVal fldName As String)
        'Check if field already exists on line-> if so don't add it
        '-----------------------------------------------------------------------------
        Try
            ' The Graphics object is used only to measure text and is disposed when the block
            ' ends, including on the early Exit Sub.
            Using g = Me.CreateGraphics
                Dim intTotal As Integer = 0
                For Each ctrl As Control In pnl.Controls
                    ' Label Names are the identity key: the same table and field never appear
                    ' twice on one line.
                    If ctrl.Name = tblName & "_" & fldName Then
                        Exit Sub
                    Else
                        ' Adding 0.99 before Int rounds up: measured widths of 50.3 and 61.0 give
                        ' 51 and 61, so the next label starts at 112. The sum uses measured text
                        ' widths, not each label's Width.
                        intTotal = intTotal + Int(g.MeasureString(ctrl.Text, ctrl.Font).Width + 0.99)
                    End If
                Next

                Dim aFieldLabel As New Infragistics.Win.Misc.UltraLabel
                'Create a new field
                '-----------------------------------------------------------------------------
                aFieldLabel.Name = tblName & "_" & fldName
                ' Only the Text shows the angle brackets; the Name is what
                ' GetNameAddressBlockFields parses.
                aFieldLabel.Text = "<" & tblName & "_" & fldName & ">"
                aFieldLabel.Left = intTotal
                ' Width is the rounded-up text width plus 3 pixels, e.g. a measured 80.2 gives 81
                ' + 3 = 84.
                aFieldLabel.Width = Int(g.MeasureString(aFieldLabel.Text, aFieldLabel.Font).Width + 0.99) + 3

                ' Adding to the end of the panel's Controls gives the order that
                ' GetNameAddressBlockFields returns and that DeAllocateField removes from.
                pnl.Controls.Add(aFieldLabel)
            End Using
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Removes the last label on the line, then clears FieldAllocated on every row whose key
    ''' matches, so the field reappears in the grid. An empty panel does nothing, and exceptions are
    ''' swallowed.
    ''' </summary>
    Private Sub DeAllocateField(ByVal pnl As Panel)
        Try
            If (pnl.Controls.Count <> 0) Then
                Dim fldName As String = pnl.Controls(pnl.Controls.Count - 1).Name
                pnl.Controls.RemoveAt(pnl.Controls.Count - 1)

                'Update the AvailableFields Table to reflect this change
                For Each Row As DataRow In tblAvailableFields.Rows
                    ' Rebuilds the key exactly as AllocateField formed the label Name, so the
                    ' comparison finds the row the label came from.
                    If Row("TableName") & "_" & Row("FieldName") = fldName Then
                        Row("FieldAllocated") = False
                    End If
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnAuto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAuto.Click
        AutoSetup()
    End Sub

#End Region

#Region "Auto Allocate Field"

    ''' <summary>
    ''' AutoAllocateField Loops through theDataTAble and allocates the field to the line where the field is one
    ''' of the list of Field Given in Mask, Seperated by | chars 
    ''' </summary>
    ''' <remarks>If field is preceded with a % then looks for a portion of the Fieldname</remarks>
    Private Sub AutoAllocateField(ByVal pnl As Panel, ByVal Mask As String)
        ' Mask entries are tried in the order given; for example "Title|ContactTitle" yields two
        ' candidates.
        Dim arrMask() As String = Mask.Split("|")

        'First Look for Exact Matches
        '-----------------------------------------------------------------------------
        For Each strFld As String In arrMask
            ' Each pass exits after the first allocation, so one call places at most one field.
            ' Exact matches for any entry win over containment matches: with fields
            ' ContactLastName and LastNameOld and mask "LastName|ContactLastName", pass one picks
            ' ContactLastName.
            If Mid(strFld, 1, 1) <> "%" Then
                'Look if the column exists
                For Each drFld As DataRow In tblAvailableFields.Rows
                    ' Matching ignores case and skips rows already allocated, so auto setup never
                    ' places the same field twice.
                    If (Not CBool(drFld("FieldAllocated"))) AndAlso (drFld("FieldName").ToLower = strFld.ToLower) Then
                        ' The flag is set before the label is added so the row leaves the grid
                        ' view at once.
                        drFld("FieldAllocated") = True
                        AllocateField(pnl, drFld("TableName"), drFld("FieldName"))
                        Exit Sub
                    End If
                Next
            End If
        Next

        'Second Look for %-Type Matches
        '-----------------------------------------------------------------------------
        For Each strFld As String In arrMask
            If Mid(strFld, 1, 1) = "%" Then
                'Look if the column exists
                For Each drFld As DataRow In tblAvailableFields.Rows
                    ' Mid from position 2 drops the leading %, so "%Name" matches any unallocated
                    ' field containing "name", such as BusinessName. Rows are scanned in table
                    ' insertion order, not the view's sorted order.
                    If (Not CBool(drFld("FieldAllocated"))) AndAlso (drFld("FieldName").ToLower.IndexOf(Mid(strFld.ToLower, 2)) >= 0) Then
                        drFld("FieldAllocated") = True
                        AllocateField(pnl, drFld("TableName"), drFld("FieldName"))
                        Exit Sub
                    End If
                Next
            End If
        Next

        'Third Look for Normal-Type Matches
        '-----------------------------------------------------------------------------
        For Each strFld As String In arrMask
            If Mid(strFld, 1, 1) <> "%" Then
                'Look if the column exists
                For Each drFld As DataRow In tblAvailableFields.Rows
                    ' The third pass treats plain entries as substrings, so "Town" would match a
                    ' field such as PostTown when no field is named Town exactly.
                    If (Not CBool(drFld("FieldAllocated"))) AndAlso (drFld("FieldName").ToLower.IndexOf(strFld.ToLower) >= 0) Then
                        drFld("FieldAllocated") = True
                        AllocateField(pnl, drFld("TableName"), drFld("FieldName"))
                        Exit Sub
                    End If
                Next
            End If
        Next
    End Sub
#End Region

#Region "Load/Retrieve the fields"

    ''' <summary>
    ''' The list at position n fills line n, for n from 1 to 9; lists past the ninth are ignored. A
    ''' line is cleared only when a list is given for it. FieldAllocated flags are left as they are.
    ''' </summary>
    Public Sub LoadNameAddressFields(ByVal NameAndAdressLines As List(Of List(Of Tortenix.CoreV4.TableColumnPair)))
        Dim CurrentPanel As Integer = 1
        For Each L As List(Of Tortenix.CoreV4.TableColumnPair) In NameAndAdressLines
            Select Case CurrentPanel
                Case 1
                    pnlLine1.Controls.Clear()
                    For Each Field As Tortenix.CoreV4.TableColumnPair In L
                        AllocateField(pnlLine1, Field.TableName, Field.ColumnName)
                    Next
                Case 2
                    pnlLine2.Controls.Clear()
                    For Each Field As Tortenix.CoreV4.TableColumnPair In L
                        AllocateField(pnlLine2, Field.TableName, Field.ColumnName)
                    Next
                Case 3
                    pnlLine3.Controls.Clear()
                    For Each Field As Tortenix.CoreV4.TableColumnPair In L
                        AllocateField(pnlLine3, Field.TableName, Field.ColumnName)
                    Next
                Case 4
                    pnlLine4.Controls.Clear()
                    For Each Field As Tortenix.CoreV4.TableColumnPair In L
                        AllocateField(pnlLine4, Field.TableName, Field.ColumnName)
                    Next
                Case 5
                    pnlLine5.Controls.Clear()
                    For Each Field As Tortenix.CoreV4.TableColumnPair In L
                        AllocateField(pnlLine5, Field.TableName, Field.ColumnName)
                    Next
                Case 6
                    pnlLIne6.Controls.Clear()
                    For Each Field As Tortenix.CoreV4.TableColumnPair In L
                        AllocateField(pnlLIne6, Field.TableName, Field.ColumnName)
                    Next
                Case 7
                    pnlLine7.Controls.Clear()
                    For Each Field As Tortenix.CoreV4.TableColumnPair In L
                        AllocateField(pnlLine7, Field.TableName, Field.ColumnName)
                    Next
                Case 8
                    pnlLine8.Controls.Clear()
                    For Each Field As Tortenix.CoreV4.TableColumnPair In L
                        AllocateField(pnlLine8, Field.TableName, Field.ColumnName)
                    Next
                Case 9
                    pnlLine9.Controls.Clear()
                    For Each Field As Tortenix.CoreV4.TableColumnPair In L
                        AllocateField(pnlLine9, Field.TableName, Field.ColumnName)
                    Next
            End Select
            ' Counts the lists consumed so each one maps to the next line.
            CurrentPanel = CurrentPanel + 1
        Next
    End Sub

    Public Function GetNameAddressFields() As List(Of List(Of Tortenix.CoreV4.TableColumnPair))
        'Return the following entries in the order of lines listed below
        Dim retLines As New List(Of List(Of Tortenix.CoreV4.TableColumnPair))
        Dim aList As List(Of Tortenix.CoreV4.TableColumnPair)
        'Line 1
        If chkName.Checked = True Then
            aList = GetNameAddressBlockFields(pnlLine1)
            retLines.Add(aList)
        Else
            retLines.Add(New List(Of Tortenix.CoreV4.TableColumnPair)) 'Empty Entry
        End If

        'Line 2
        If chkJobTitle.Checked = True Then
            aList = GetNameAddressBlockFields(pnlLine2)
            retLines.Add(aList)
        Else
            retLines.Add(New List(Of Tortenix.CoreV4.TableColumnPair)) 'Empty Entry
        End If

        'Line 3
        If chkBusinessName.Checked = True Then
            aList = GetNameAddressBlockFields(pnlLine3)
            retLines.Add(aList)
        Else
            retLines.Add(New List(Of Tortenix.CoreV4.TableColumnPair)) 'Empty Entry
        End If

        'Line 4
        retLines.Add(GetNameAddressBlockFields(pnlLine4))

        'Line 5
        retLines.Add(GetNameAddressBlockFields(pnlLine5))

        'Line 6
        retLines.Add(GetNameAddressBlockFields(pnlLIne6))

        'Line 7
        retLines.Add(GetNameAddressBlockFields(pnlLine7))

        'Line 8
        retLines.Add(GetNameAddressBlockFields(pnlLine8))

        'Line 9
        If chkCountry.Checked = True Then
            aList = GetNameAddressBlockFields(pnlLine9)
            retLines.Add(aList)
        Else
            retLines.Add(New List(Of Tortenix.CoreV4.TableColumnPair)) 'Empty Entry
        End If
        Return retLines
    End Function

    ''' <summary>
    ''' Splits each label Name at its first underscore: for "Contacts_First_Name", intPos is 8, so
    ''' Mid(Name,1,8) gives "Contacts" and Mid(Name,10) gives "First_Name". Field names may contain
    ''' underscores; table names must not if the pair is to come back unchanged.
    ''' </summary>
    Private Function GetNameAddressBlockFields(ByVal pnl As Panel) As List(Of Tortenix.CoreV4.TableColumnPair)
        Dim lstFieldNames As New List(Of Tortenix.CoreV4.TableColumnPair)
        For Each L As Control In pnl.Controls
            Dim intPos = L.Name.IndexOf("_")
            lstFieldNames.Add(New Tortenix.CoreV4.TableColumnPair(Mid(L.Name, 1, intPos), Mid(L.Name, intPos + 2)))
        Next
        Return lstFieldNames
    End Function

    ''' <summary>
    ''' Reads any line by number, with 10 being the data-fields line. Checkboxes are ignored here,
    ''' unlike GetNameAddressFields, and numbers outside 1 to 10 return Nothing.
    ''' </summary>
    Public Function GetFieldNames(ByVal PanelNumber As Integer) As List(Of Tortenix.CoreV4.TableColumnPair)
        Select Case PanelNumber
            Case 1
                Return GetNameAddressBlockFields(pnlLine1)
            Case 2
                Return GetNameAddressBlockFields(pnlLine2)
            Case 3
                Return GetNameAddressBlockFields(pnlLine3)
            Case 4
                Return GetNameAddressBlockFields(pnlLine4)
            Case 5
                Return GetNameAddressBlockFields(pnlLine5)
            Case 6
                Return GetNameAddressBlockFields(pnlLIne6)
            Case 7
                Return GetNameAddressBlockFields(pnlLine7)
            Case 8
                Return GetNameAddressBlockFields(pnlLine8)
            Case 9
                Return GetNameAddressBlockFields(pnlLine9)
            Case 10
                Return GetNameAddressBlockFields(pnlLine10)
            Case Else
                Return Nothing
        End Select
    End Function
#End Region

#Region "Auto Set-up"
    ''' <summary>
    ''' Rebuilds the lines of the current mode from the mask rules and does nothing in OrderBy mode.
    ''' </summary>
    Public Sub AutoSetup()
        If FieldSelectMode = FieldSelectModeEnum.DataFields Then
            'Auto-setup DataFields mode 2 lines
            pnlLine10.Controls.Clear()
            ' The cleared panels no longer hold any field, so every flag is reset before the
            ' matching starts again.
            For Each drFld As DataRow In tblAvailableFields.Rows
                drFld("FieldAllocated") = False
            Next
            ' Last name is placed before first name, so it comes first on the line.
            AutoAllocateField(pnlLine10, "LastName|ContactLastName")
            AutoAllocateField(pnlLine10, "FirstName|ContactFirstName")
        ElseIf FieldSelectMode = FieldSelectModeEnum.NameAndAddress Then
            'Auto-setup the name and Address Block - i.e. Lines 1 to 9
            pnlLine1.Controls.Clear()
            pnlLine2.Controls.Clear()
            pnlLine3.Controls.Clear()
            pnlLine4.Controls.Clear()
            pnlLine5.Controls.Clear()
            pnlLIne6.Controls.Clear()
            pnlLine7.Controls.Clear()
            pnlLine8.Controls.Clear()
            pnlLine9.Controls.Clear()
            For Each drFld As DataRow In tblAvailableFields.Rows
                drFld("FieldAllocated") = False
            Next

            AutoAllocateField(pnlLine1, "Title|ContactTitle")
            AutoAllocateField(pnlLine1, "FirstName|ContactFirstName")
            AutoAllocateField(pnlLine1, "LastName|ContactLastName")

            If (chkJobTitle.Checked = True) Then AutoAllocateField(pnlLine2, "JobTitle")
            If (chkBusinessName.Checked = True) Then AutoAllocateField(pnlLine3, "%Name")

            AutoAllocateField(pnlLine4, "AddressLine1")
            AutoAllocateField(pnlLine5, "AddressLine2")
            AutoAllocateField(pnlLIne6, "Town")
            AutoAllocateField(pnlLine7, "County")
            AutoAllocateField(pnlLine7, "PostCode")
            If (chkCountry.Checked = True) Then AutoAllocateField(pnlLine9, "Country")
        End If

    End Sub

#End Region

#Region "Order By Fields"

    ''' <summary>
    ''' Holds the chosen order-by fields as TableName and FieldName strings; row order is the order
    ''' returned.
    ''' </summary>
    Private tblOrderByFields As New DataTable
    ''' <summary>
    ''' Returns the pairs in table row order, including any duplicates.
    ''' </summary>
    Public Function GetOrderByFields() As List(Of Tortenix.CoreV4.TableColumnPair)
        Dim lstFieldNames As New List(Of Tortenix.CoreV4.TableColumnPair)
        For Each aRow As DataRow In tblOrderByFields.Rows
            lstFieldNames.Add(New Tortenix.CoreV4.TableColumnPair(aRow("TableName"), aRow("FieldName")))
        Next
        Return lstFieldNames
    End Function

    ''' <summary>
    ''' Replaces every existing row with the given pairs, keeping their order.
    ''' </summary>
    Public Sub LoadOrderByFields(ByVal OrderByFields As List(Of Tortenix.CoreV4.TableColumnPair))
        tblOrderByFields.Rows.Clear()
        For Each aItem As Tortenix.CoreV4.TableColumnPair In OrderByFields
            Dim OrderByRow As DataRow = tblOrderByFields.NewRow
            OrderByRow("FieldName") = aItem.ColumnName
            OrderByRow("TableName") = aItem.TableName
            tblOrderByFields.Rows.Add(OrderByRow)
        Next
    End Sub

    ''' <summary>
    ''' Double-clicking an order-by row removes it, through the same DataRowView-to-DataRow step as
    ''' the minus button.
    ''' </summary>
    Private Sub dgOrderBy_DoubleClickRow(sender As Object, e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles dgOrderBy.DoubleClickRow
        tblOrderByFields.Rows.Remove(e.Row.ListObject.row)
    End Sub

#End Region

    Private Sub dgAvailableFields_DoubleClickRow(sender As Object, e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles dgAvailableFields.DoubleClickRow
        'Get Field Name
        Dim FieldName As String = e.Row.Cells("FieldName").Value
        Dim TableName As String = e.Row.Cells("TableName").Value
        Select Case FieldSelectMode
            Case FieldSelectModeEnum.DataFields
                AllocateField(pnlLine10, TableName, FieldName)

            Case FieldSelectModeEnum.OrderBy
                Dim NewRow As DataRow = tblOrderByFields.NewRow
                NewRow("FieldName") = FieldName
                NewRow("TableName") = TableName
                tblOrderByFields.Rows.Add(NewRow)

        End Select
    End Sub
End Class
