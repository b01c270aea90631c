' Handles navigation-toolbar state, recursive checking of combo selections, change tracking, and
' loading user-defined field values into their editor controls for the record card form.
' GetUserData drives the loading. On its first call it loads the tab definitions, marks the tabs
' found on the form through GetTabList, and runs DefineUserFields. For an existing record it then
' fetches the stored values and writes each one into the control registered for that field, chosen
' by the field's data type. Modified is put back as it was at the end, so a load by itself does
' not mark the record changed.
Imports System.ComponentModel
Imports Infragistics.Win.UltraWinTabControl
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Partial Public Class frmRecordCardBase

    Inherits CoreV4.frmBase

    ''' <summary>
    ''' Turns on all six record-navigation tools together. The tool keys must match those in
    ''' DisableNavButtons and on the toolbar, or Item will not find the tool.
    ''' </summary>
    Private Sub enableNavButtons()
        Me.tbRecordCardBase.Tools.Item("Next").SharedProps.Enabled = True
        Me.tbRecordCardBase.Tools.Item("NextItem").SharedProps.Enabled = True
        Me.tbRecordCardBase.Tools.Item("Previous").SharedProps.Enabled = True
        Me.tbRecordCardBase.Tools.Item("PreviousItem").SharedProps.Enabled = True
        Me.tbRecordCardBase.Tools.Item("FirstItem").SharedProps.Enabled = True
        Me.tbRecordCardBase.Tools.Item("LastItem").SharedProps.Enabled = True
    End Sub
    ''' <summary>
    ''' Turns off the same six navigation tools that enableNavButtons turns on.
    ''' </summary>
    Private Sub DisableNavButtons()
        Me.tbRecordCardBase.Tools.Item("Next").SharedProps.Enabled = False
        Me.tbRecordCardBase.Tools.Item("NextItem").SharedProps.Enabled = False
        Me.tbRecordCardBase.Tools.Item("Previous").SharedProps.Enabled = False
        Me.tbRecordCardBase.Tools.Item("PreviousItem").SharedProps.Enabled = False
        Me.tbRecordCardBase.Tools.Item("FirstItem").SharedProps.Enabled = False
        Me.tbRecordCardBase.Tools.Item("LastItem").SharedProps.Enabled = False
    End Sub
    ''' <summary>
    ''' Walks the control tree depth-first and fails on the first enabled UltraCombo that has rows
    ''' but no selected value. It shows one error message and stops there. A combo with zero rows
    ''' always passes, since there is nothing to pick.
    ''' </summary>
    Private Function validateCombos(ByVal control As Control) As Boolean

        If TypeOf control Is Infragistics.Win.UltraWinGrid.UltraCombo AndAlso control.Enabled AndAlso CType(control, Infragistics.Win.UltraWinGrid.UltraCombo).Rows.Count <> 0 AndAlso CType(control, Infragistics.Win.UltraWinGrid.UltraCombo).Value = Nothing Then
            CoreFunctions.ShowErrorMessage(String.Format("value: {0} is invalid for control: {1}, Please select a valid value", control.Text, control.Name), "Invalid Value")
            Return False
        End If
        ' A False from any child ends the search at once, so at most one message is shown per
        ' call.
        For Each sub_control As Control In control.Controls
            If validateCombos(sub_control) = False Then
                Return False
            End If
        Next
        Return True
    End Function
    ''' <summary>
    ''' Both parameters are optional, so this can be wired directly as a change event handler or
    ''' called with no arguments.
    ''' </summary>
    Protected Sub FormDataChanged(Optional ByVal sender As Object = Nothing, Optional ByVal e As System.EventArgs = Nothing)
        Modified = True
    End Sub
    ''' <summary>
    ''' Finds the first UltraTabControl on the form's fill panel and flags each of its visible tabs
    ''' as a permanent designer tab in the user-tab list. It returns that tab control, or Nothing if
    ''' there is no panel or no tab control.
    ''' </summary>
    Private Function GetTabList(ByVal UserForm As Form, ByVal FunctionKey As String, ByVal tblUserTabList As BindingList(Of tblUserTab)) As Infragistics.Win.UltraWinTabControl.UltraTabControl
        Dim t As Infragistics.Win.UltraWinTabControl.UltraTab
        Dim tp As Infragistics.Win.UltraWinTabControl.UltraTabPage
        Dim p As Panel
        Dim c As Control
        Dim tc As Infragistics.Win.UltraWinTabControl.UltraTabControl
        p = CType(UserForm.Controls("frmBase_Fill_Panel"), Panel)
        If p IsNot Nothing Then
            Dim TabKey As String
            For i As Integer = 0 To p.Controls.Count - 1
                c = p.Controls(i)
                If TypeOf c Is UltraTabControl Then
                    tc = CType(c, UltraTabControl)
                    For Each t In tc.Tabs
                        tp = t.TabPage
                        If t.Visible Then
                            ' A tab with an empty Key is matched by its Text, so a tab keyed ""
                            ' and captioned "Notes" looks up TabKey "Notes".
                            If t.Key = "" Then
                                TabKey = t.Text
                            Else
                                TabKey = t.Key
                            End If

                            Dim dr = From tblUserTab In tblUserTabList Where tblUserTab.TabKey = TabKey
                            Dim b As Boolean = dr.Select(Function(tblUserTab) tblUserTab).Any
                            ' An existing entry only gets its flag set. A missing one is built
                            ' through GetNewUserTab and then filled with this tab's key, caption
                            ' and function key.
                            If b Then
                                Dim dr2 = From tblUserTab In tblUserTabList Where tblUserTab.TabKey = TabKey
                                Dim r = dr2.FirstOrDefault

                                r.PerminantDesignerTab = True
                            Else
                                Dim newTblUserTab As New tblUserTab
                                Using UserfieldDAL As New UserField(ConnectionKey)
                                    newTblUserTab = UserfieldDAL.GetNewUserTab(tblUserTabList, FunctionKey, True)
                                End Using
                                newTblUserTab.FunctionKey = FunctionKey
                                newTblUserTab.TabKey = TabKey
                                newTblUserTab.Label = t.Text
                                newTblUserTab.PerminantDesignerTab = True
                            End If
                        End If

                    Next
                    ' Only the first tab control in the panel's Controls order is processed and
                    ' returned.
                    Return CType(c, UltraTabControl)
                End If
            Next
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Matches the EventHandler signature so it can be attached to the call form's close event. It
    ''' drops the stored call-form reference.
    ''' </summary>
    Private Sub CloseCallForm(ByVal sender As Object, ByVal e As System.EventArgs)
        m_frmCallInstance = Nothing
    End Sub
    Private Sub GetUserData()

        ' The tab list, main tab control and user field controls are set up only once, on the
        ' first call. Later calls reuse them and only reload the values.
        If Me.tblUserTabList Is Nothing Then
            Using UserfieldDAL As New UserField(ConnectionKey)
                tblUserTabList = UserfieldDAL.GetUserTabList(m_FunctionKey)
            End Using
            MainTabCtl = GetTabList(Me, m_FunctionKey, tblUserTabList)
            DefineUserFields()
        End If
        ' Stored values are fetched only for a record that already exists, keyed by the function
        ' key and the record card ID.
        If Me.m_Exists Then
            Using UserDataDAL As New UserData(ConnectionKey)
                wrapUserData = UserDataDAL.GetUserData(m_FunctionKey, Me.RecordCardDTO.RecordCardID)
            End Using
        End If

        ' Setting control values below can raise change handlers that set Modified. The saved flag
        ' is restored at the end.
        Dim cachedModified As Boolean = Modified

        For Each userfieldKey In Me.UserFieldCtls.Keys

            ' Searches every tab's field list for the definition of this field key. Its DataType
            ' decides which editor control type the stored control is cast to.
            Dim drField = From tblUserTab In tblUserTabList, tblUserTabFields In tblUserTab.tblUserFields Where tblUserTabFields.UserField = userfieldKey
            Dim dtField = (From a In drField Select a.tblUserTabFields).FirstOrDefault
            Select Case dtField.DataType
                '          TextBox TEXT Variable length character strings	
                Case 0
                    Dim UserFieldCtl As Infragistics.Win.UltraWinEditors.UltraTextEditor = CType(Me.UserFieldCtls(userfieldKey), Infragistics.Win.UltraWinEditors.UltraTextEditor)
                    ' Each case first resets its control to a default. This keeps a value from a
                    ' previously shown record from staying on screen when the current record has
                    ' no stored row.
                    UserFieldCtl.Text = ""
                    For Each t As tblUserDataText In wrapUserData.tblUserDataTexts
                        If TypeOf t Is tblUserDataText Then
                            If userfieldKey = t.UserField AndAlso t.KeyValue = Me.RecordCardDTO.RecordCardID Then
                                UserFieldCtl.Text = t.UserData
                                Exit For
                            End If
                        End If
                    Next
                    '            DateBox Date	Internet-standard date format
                Case 1
                    Dim UserFieldCtl As TortenixDatePicker = CType(Me.UserFieldCtls(userfieldKey), TortenixDatePicker)
                    ' An unchecked date picker means no date. A stored row with a null date leaves
                    ' it unchecked, while a non-null date checks it and shows that date.
                    UserFieldCtl.Value = Now.Date
                    UserFieldCtl.Checked = False
                    For Each d As tblUserDataSmallDateTime In wrapUserData.tblUserDataSmallDateTimes
                        If d.UserField = userfieldKey AndAlso d.KeyValue = Me.RecordCardDTO.RecordCardID Then
                            If d.UserData.HasValue Then
                                UserFieldCtl.Checked = True
                                UserFieldCtl.Value = d.UserData.Value
                            Else
                                UserFieldCtl.Value = Now
                                UserFieldCtl.Checked = False
                            End If
                            Exit For
                        End If
                    Next
                    '            Union Box Integer	Numbers equivalent to +- 2 exp 31 for large integers
                Case 2
                    Dim UserFieldCtl As Infragistics.Win.UltraWinEditors.UltraNumericEditor = CType(Me.UserFieldCtls(userfieldKey), Infragistics.Win.UltraWinEditors.UltraNumericEditor)
                    ' The first row that matches both the field key and the current record ID
                    ' wins, and the loop then exits.
                    UserFieldCtl.Value = 0
                    For Each i As tblUserDataInt In wrapUserData.tblUserDataInts
                        If i.UserField = userfieldKey AndAlso i.KeyValue = Me.RecordCardDTO.RecordCardID Then
                            UserFieldCtl.Value = i.UserData
                            Exit For
                        End If
                    Next
                    '            Money Box Money Monetary quantities accurate to 1-1000th of a unit
                Case 3
                    Dim UserFieldCtl As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor = CType(Me.UserFieldCtls(userfieldKey), Infragistics.Win.UltraWinEditors.UltraCurrencyEditor)
                    UserFieldCtl.Value = 0
                    ' This loop has no Exit For, so if several rows match, the last one's value is
                    ' what remains. It is converted with CDec for the currency editor.
                    For Each r As tblUserDataReal In wrapUserData.tblUserDataReals
                        If r.UserField = userfieldKey AndAlso r.KeyValue = Me.RecordCardDTO.RecordCardID Then
                            UserFieldCtl.Value = CDec(r.UserData)
                        End If
                    Next
                    '            BitCheckBox Boolean A two-state value
                Case 4
                    Dim UserFieldCtl As Infragistics.Win.UltraWinEditors.UltraCheckEditor = CType(Me.UserFieldCtls(userfieldKey), Infragistics.Win.UltraWinEditors.UltraCheckEditor)
                    UserFieldCtl.Checked = False
                    For Each b As tblUserDataBit In wrapUserData.tblUserDataBits
                        If b.UserField = userfieldKey AndAlso b.KeyValue = Me.RecordCardDTO.RecordCardID Then
                            UserFieldCtl.Checked = b.UserData
                            Exit For
                        End If
                    Next
                    '            Float Box Float	Accept decimal numbers to 40 significant digits
                Case 5
                    Dim UserFieldCtl As Infragistics.Win.UltraWinEditors.UltraNumericEditor = CType(Me.UserFieldCtls(userfieldKey), Infragistics.Win.UltraWinEditors.UltraNumericEditor)
                    UserFieldCtl.Value = 0
                    ' Float fields read the same real-value rows as money fields, but put them
                    ' into a plain numeric editor without conversion.
                    For Each r As tblUserDataReal In wrapUserData.tblUserDataReals
                        If r.UserField = userfieldKey AndAlso r.KeyValue = Me.RecordCardDTO.RecordCardID Then
                            UserFieldCtl.Value = r.UserData
                            Exit For
                        End If
                    Next

                Case 6
                    Dim UserFieldCtl As Infragistics.Win.UltraWinEditors.UltraComboEditor = CType(Me.UserFieldCtls(userfieldKey), Infragistics.Win.UltraWinEditors.UltraComboEditor)
                    UserFieldCtl.Value = Nothing
                    For Each v As tblUserDataValueList In wrapUserData.tblUserDataValueLists
                        ' Value-list rows are matched on UserFieldID, and the combo receives the
                        ' stored list item ID rather than display text.
                        If v.UserFieldID = userfieldKey AndAlso v.KeyValue = Me.RecordCardDTO.RecordCardID Then
                            UserFieldCtl.Value = v.UserFieldValueListItemID
                            Exit For
                        End If
                    Next

            End Select
        Next
        ' Restoring the flag means a record that was unchanged before the load still counts as
        ' unchanged after all controls have been filled.
        Modified = cachedModified
    End Sub
End Class
