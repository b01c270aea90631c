' Prepares Infragistics drop-downs and combos for lookup lists. It binds a source, hides column
' headers, and picks an initial selection: usually the first item, or the last row when isYear
' applies. When the source is empty it shows "(No Items)" and disables the control. The
' LookupGeneric overloads drop any previous binding, bind the new list and then select through
' SetText or an inline copy of its logic, so binding must come before selection. The other helpers
' read the first row's cells or append a placeholder row.
Imports Infragistics.Win.UltraWinGrid
Public Class ComboLookupBase

    ''' <summary>
    ''' The data source must expose Count, and a nonzero Count counts as True. isYear is only
    ''' consulted for sources that reach the final branch, where it selects the last row instead of
    ''' the first.
    ''' </summary>
    Public Shared Sub SetText(ByVal cbx As Infragistics.Win.UltraWinGrid.UltraDropDownBase, Optional ByVal isYear As Boolean = False)
        cbx.DisplayLayout.Bands(0).ColHeadersVisible = False
        If TypeOf cbx Is UltraCombo Then
            CType(cbx, UltraCombo).LimitToList = True


            ' For a DataView the selected Value is column 0 of the first row view, not a row
            ' object.
            If TypeOf cbx.DataSource Is DataView Then
                If cbx.DataSource.Count Then
                    CType(cbx, UltraCombo).Value = cbx.DataSource(0).item(0)
                    cbx.Enabled = True
                Else
                    CType(cbx, UltraCombo).NullText = "(No Items)"
                    CType(cbx, UltraCombo).Value = Nothing
                    cbx.Enabled = False
                End If
            ElseIf TypeOf cbx.DataSource Is ArrayList Then
                ' List sources set Value to the first element itself; for example a list {"A",
                ' "B"} selects "A".
                If cbx.DataSource.Count Then
                    CType(cbx, UltraCombo).Value = CType(cbx.DataSource, ArrayList)(0)

                    cbx.Enabled = True
                Else
                    CType(cbx, UltraCombo).NullText = "(No Items)"
                    CType(cbx, UltraCombo).Value = Nothing
                    cbx.Enabled = False
                End If
            ElseIf TypeOf cbx.DataSource Is List(Of String) Then
                If cbx.DataSource.Count Then
                    CType(cbx, UltraCombo).Value = CType(cbx.DataSource, List(Of String))(0)

                    cbx.Enabled = True
                Else
                    CType(cbx, UltraCombo).NullText = "(No Items)"
                    CType(cbx, UltraCombo).Value = Nothing
                    cbx.Enabled = False
                End If
            ElseIf TypeOf cbx.DataSource Is List(Of DateTime) Then
                If cbx.DataSource.Count Then
                    CType(cbx, UltraCombo).Value = CType(cbx.DataSource, List(Of DateTime))(0)

                    cbx.Enabled = True
                Else
                    CType(cbx, UltraCombo).NullText = "(No Items)"
                    CType(cbx, UltraCombo).Value = Nothing
                    cbx.Enabled = False
                End If
            Else
                ' Other sources select a row rather than a value; with isYear and 3 rows, Rows(2)
                ' is selected.
                If cbx.DataSource.Count Then
                    If isYear Then
                        CType(cbx, UltraCombo).SelectedRow = cbx.Rows(cbx.Rows.Count - 1)
                        cbx.Enabled = True
                    Else
                        CType(cbx, UltraCombo).SelectedRow = cbx.Rows(0)
                        cbx.Enabled = True
                    End If
                Else
                    CType(cbx, UltraCombo).NullText = "(No Items)"
                    CType(cbx, UltraCombo).Value = Nothing
                    cbx.Enabled = False
                End If
            End If
        Else
            ' Plain drop-downs that are not combos always select the first row, whatever isYear
            ' says.
            If cbx.DataSource.Count Then
                cbx.SelectedRow = cbx.Rows(0)
                cbx.Enabled = True
            Else
                CType(cbx, UltraCombo).NullText = "(No Items)"
                CType(cbx, UltraCombo).Value = Nothing
                cbx.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads the first cell of the first row as an Integer. No rows or a non-numeric value raises
    ''' an exception that is swallowed, giving 0, so callers cannot tell that case from a real ID of
    ''' 0.
    ''' </summary>
    Public Shared Function GetFirstID(ByVal cbx As Infragistics.Win.UltraWinGrid.UltraDropDownBase) As Integer
        Dim intResult As Integer
        Try
            intResult = CInt(cbx.Rows(0).Cells(0).Value)
        Catch ex As Exception
            intResult = 0
        End Try
        Return intResult
    End Function

    ''' <summary>
    ''' Reads the second cell of the first row; on any exception the fallback is 0 converted to
    ''' text.
    ''' </summary>
    Public Shared Function GetFirstDsc(ByVal cbx As Infragistics.Win.UltraWinGrid.UltraDropDownBase) As String
        Dim intResult As String
        Try
            intResult = cbx.Rows(0).Cells(1).Value
        Catch ex As Exception
            intResult = 0
        End Try
        Return intResult
    End Function

    Public Shared Sub AddSelectText(ByVal cbx As Infragistics.Win.UltraWinGrid.UltraDropDownBase)
        ' Placeholder row with ID 0 and a prompt. It is appended at the end of the source's Rows,
        ' so the source must expose a Rows collection with an Add that takes an object array.
        Dim OBJJT() As Object = {0, "(Please Select)"}
        cbx.DataSource.Rows.Add(OBJJT)
    End Sub

    Public Shared Sub SetEmpty(ByVal cbx As UltraCombo)
        cbx.Enabled = False
        cbx.Value = Nothing
        cbx.NullText = "(No Items)"
    End Sub

    Public Shared Sub LookupGeneric(ByVal cbx As UltraDropDownBase, ByVal LK As ArrayList)
        With cbx
            ' Clearing the source and both members first drops the previous binding, so no stale
            ' column names stay attached.
            cbx.DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = LK
            .DataBind()

            ' The single column is widened to the control's width but never below 150; for example
            ' a width of 120 gives 150.
            ComboLookupBase.SetText(cbx)
            cbx.DisplayLayout.Bands(0).Columns(0).Width = IIf(cbx.Width < 150, 150, cbx.Width)
        End With
    End Sub

    Public Shared Sub LookupGeneric(ByVal cbx As UltraDropDownBase, ByVal LK As List(Of String))
        With cbx
            cbx.DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = LK
            .DataBind()

            ComboLookupBase.SetText(cbx)
            cbx.DisplayLayout.Bands(0).Columns(0).Width = IIf(cbx.Width < 150, 150, cbx.Width)
        End With
    End Sub

    Public Shared Sub LookupGeneric(Of t)(ByVal cbx As UltraDropDownBase, ByVal LK As List(Of t), ByVal DisplayMember As String, ByVal ValueMember As String)
        With cbx
            cbx.DataSource = Nothing
            .DisplayMember = ""
            .ValueMember = ""
            .DataSource = LK
            .DataBind()
            ' The display and value members are set after binding, and the columns looked up by
            ' these names below must exist as properties of t.
            .DisplayMember = DisplayMember
            .ValueMember = ValueMember
            ' This repeats SetText's rule inline but always takes the first row.
            If cbx.DataSource.Count Then
                CType(cbx, UltraCombo).SelectedRow = cbx.Rows(0)
                cbx.Enabled = True
            Else
                CType(cbx, UltraCombo).NullText = "(No Items)"
                CType(cbx, UltraCombo).Value = Nothing
                cbx.Enabled = False
            End If
            ' Hiding the value column leaves only the display column visible, widened by the same
            ' 150 minimum rule.
            .DisplayLayout.Bands(0).Columns(ValueMember).Hidden = True
            .DisplayLayout.Bands(0).Columns(DisplayMember).Width = IIf(cbx.Width < 150, 150, cbx.Width)
            .DisplayLayout.Bands(0).ColHeadersVisible = False
        End With
    End Sub

End Class
