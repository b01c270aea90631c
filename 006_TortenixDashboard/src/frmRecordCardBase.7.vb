' Reconciles the record card's user-defined field controls with the tab and field definitions held
' in tblUserTabList, so the form can be refreshed after those definitions change without being
' rebuilt. DefineUserFields drops controls whose field is no longer defined, removes tabs whose
' record is marked deleted, then walks each live tab, finding or creating its page and, for each
' non-archived field, keeping, adjusting or recreating an editor of the kind its DataType calls
' for. UserFieldCtls maps each field's Guid to its editor, and each editor's Tag holds its caption
' label, so later passes can find and remove both. Every editor raises FormDataChanged from one
' event; RemoveHandlers and AddChangeEvent use the same control-to-event pairing. The overridable
' Populate, UpdateOK, UpdateData and ValidateData members have only base bodies here.
Imports Tortenix.CoreV4

Partial Class frmRecordCardBase
    Inherits Tortenix.CoreV4.frmBase


    ''' <summary>
    ''' Can run more than once on the same form because it reconciles rather than rebuilds. It needs
    ''' tblUserTabList loaded and MainTabCtl present. Controls that still match their definition
    ''' keep their instance, their handlers and whatever value the user typed; only their position,
    ''' size and settings are refreshed.
    ''' </summary>
    Private Sub DefineUserFields()
        Dim UserTabCtl As Control
        Dim UserFieldCtl As Control = Nothing
        Dim UserFieldLabelCtl As Infragistics.Win.Misc.UltraLabel = Nothing

        ' Guids are gathered here and removed from UserFieldCtls in the second loop, because a
        ' Dictionary cannot be changed while its Keys collection is being enumerated.
        Dim removedIDs As New List(Of Guid)

        For Each UserField As Guid In Me.UserFieldCtls.Keys
            ' The query flattens the fields of every tab, including archived tabs, deleted tabs
            ' and archived fields. A field is treated as gone only when no tab lists it at all. An
            ' archived field, or a field on an archived or deleted tab, still matches, so this
            ' pass leaves its control in place.
            If (From tblUserTab As Tortenix.DataObject.Models.tblUserTab In Me.tblUserTabList _
                 From tblUserField As Tortenix.DataObject.Models.tblUserField In tblUserTab.tblUserFields
                    Where tblUserField.UserField.Equals(UserField)
                    Select tblUserField).Any = False Then
                UserFieldCtl = Me.UserFieldCtls(UserField)

                ' Tag holds the caption label created with the editor. Check editors made by this
                ' code never get a Tag, so for them the cast gives Nothing and only the editor
                ' itself is removed.
                UserFieldLabelCtl = CType(UserFieldCtl.Tag, Infragistics.Win.Misc.UltraLabel)

                If UserFieldLabelCtl IsNot Nothing Then UserFieldLabelCtl.Parent.Controls.Remove(UserFieldLabelCtl)

                ' Controls.Remove detaches the control from its container; the control itself is
                ' not disposed by this call.
                UserFieldCtl.Parent.Controls.Remove(UserFieldCtl)

                removedIDs.Add(UserField)
            End If
        Next

        For Each removedID As Guid In removedIDs
            Me.UserFieldCtls.Remove(removedID)
        Next

        'Mark Any Removed Tabs for Removal
        Try
            ' Each tab record in the Deleted state has its tab removed from MainTabCtl. FindTab
            ' matches on the tab's Key, or on its Text when the Key is blank. The surrounding Try
            ' discards any exception raised here, so the rebuild below still runs.
            For Each tblUserTab As Tortenix.DataObject.Models.tblUserTab In Me.tblUserTabList
                If tblUserTab.ChangeTracker.State = Tortenix.DataObject.Models.ObjectState.Deleted Then
                    Dim tab As Infragistics.Win.UltraWinTabControl.UltraTab = FindTab(tblUserTab.TabKey)
                    If tab IsNot Nothing Then
                        MainTabCtl.Tabs.Remove(tab)
                    End If

                End If
            Next
        Catch ex As Exception

        End Try

        For Each tblUserTab As Tortenix.DataObject.Models.tblUserTab In Me.tblUserTabList

            ' Archived and deleted tabs are skipped entirely: no tab is created for them and their
            ' fields are not updated.
            If Not tblUserTab.Archive AndAlso tblUserTab.ChangeTracker.State <> Tortenix.DataObject.Models.ObjectState.Deleted Then

                Dim newUserTab As Infragistics.Win.UltraWinTabControl.UltraTab


                ' The form's fill panel is the default container. It is used as is when the tab's
                ' TabKey is "(MainForm)", so those fields sit directly on the form and not on a
                ' tab page.
                UserTabCtl = Controls("frmBase_Fill_Panel")
                If Not tblUserTab.TabKey = "(MainForm)" Then
                    newUserTab = FindTab(tblUserTab.TabKey)
                    ' No matching tab exists yet, so a new page and tab are built with the
                    ' record's key and caption.
                    If newUserTab Is Nothing Then

                        ' BeginInit and EndInit wrap the page and tab creation so the tab control
                        ' applies the additions as one batch.
                        MainTabCtl.BeginInit()

                        UserTabCtl = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
                        newUserTab = New Infragistics.Win.UltraWinTabControl.UltraTab
                        newUserTab.Key = tblUserTab.TabKey
                        newUserTab.Text = tblUserTab.Label

                        ' The page is added to the tab control's Controls before the tab is linked
                        ' to it and added to Tabs, so the page already has its owner when the tab
                        ' takes it.
                        Me.MainTabCtl.Controls.Add(UserTabCtl)
                        newUserTab.TabPage = UserTabCtl
                        Me.MainTabCtl.Tabs.Add(newUserTab)

                        MainTabCtl.EndInit()
                        ' The first tab is reselected after each creation, so the form keeps
                        ' showing the first tab whichever tab was just added.
                        MainTabCtl.Tabs.Item(0).Selected = True

                    Else
                        ' For an existing tab, its page becomes the container and its caption is
                        ' refreshed from Label. The Key is left unchanged because it is what
                        ' FindTab matched on.
                        UserTabCtl = newUserTab.TabPage
                        newUserTab.Text = tblUserTab.Label
                    End If

                End If

                ' Collects this tab's editors keyed by a position-based string, and is used at the
                ' end of the tab to assign TabIndex values in layout order.
                Dim tmpUserFieldList As New SortedDictionary(Of String, Control)

                For Each tblUserField_Search As Tortenix.DataObject.Models.tblUserField In tblUserTab.tblUserFields
                    ' Archived fields are skipped: no control is made, an existing control is
                    ' neither moved nor removed, and the field takes no part in tab ordering.
                    If Not tblUserField_Search.Archive Then

                        UserFieldCtl = Nothing
                        ' TryGetValue leaves UserFieldCtl as Nothing when the field has no editor
                        ' yet, which sends it straight to the creation block further down.
                        Me.UserFieldCtls.TryGetValue(tblUserField_Search.UserField, UserFieldCtl)

                        UserFieldLabelCtl = Nothing

                        If UserFieldCtl IsNot Nothing Then
                            Dim isAdded As Boolean = False
                            ' A field counts as moved when its control's page belongs to a tab
                            ' whose text and key both differ from the field's TabKey. A control
                            ' outside any tab page counts as moved for any non-empty TabKey other
                            ' than "(MainForm)".
                            If TypeOf UserFieldCtl.Parent Is Infragistics.Win.UltraWinTabControl.UltraTabPageControl Then
                                ' Example: the field's TabKey is "Notes" and the editor's page
                                ' belongs to a tab with Key "Details" and Text "Notes". Text
                                ' matches, so the field is not moved. Both comparisons are
                                ' evaluated because the code uses And rather than AndAlso.
                                If tblUserField_Search.tblUserTab.TabKey <> (DirectCast(UserFieldCtl.Parent, Infragistics.Win.UltraWinTabControl.UltraTabPageControl)).Tab.Text _
                                And tblUserField_Search.tblUserTab.TabKey <> (DirectCast(UserFieldCtl.Parent, Infragistics.Win.UltraWinTabControl.UltraTabPageControl)).Tab.Key Then
                                    isAdded = True
                                End If
                            Else
                                ' Example: an editor on the fill panel whose TabKey is
                                ' "(MainForm)" stays where it is, and so does one whose TabKey is
                                ' blank. Any other key means the field now belongs on a tab page
                                ' and must be rebuilt there.
                                If tblUserField_Search.tblUserTab.TabKey <> "" And tblUserField_Search.tblUserTab.TabKey <> "(MainForm)" Then
                                    isAdded = True
                                End If
                            End If

                            ' A moved field loses its editor, its label, its handler and its
                            ' dictionary entry. UserFieldCtl is then Nothing, so the creation
                            ' block rebuilds the field on the correct container with a fresh
                            ' label.
                            If isAdded Then
                                'Remove Control and Label

                                UserFieldLabelCtl = CType(UserFieldCtl.Tag, Infragistics.Win.Misc.UltraLabel)
                                If UserFieldLabelCtl IsNot Nothing Then


                                    UserFieldLabelCtl.Parent.Controls.Remove(UserFieldLabelCtl)
                                    UserFieldLabelCtl = Nothing
                                End If

                                RemoveHandlers(UserFieldCtl)

                                Me.UserFieldCtls.Remove(tblUserField_Search.UserField)
                                UserFieldCtl.Parent.Controls.Remove(UserFieldCtl)
                                UserFieldCtl = Nothing

                            Else

                                ' DataType codes run from 0 to 6. In each case, an editor that is
                                ' already the right control type is kept and refreshed in place.
                                ' Any other editor is torn down the same way as a moved field,
                                ' leaving UserFieldCtl Nothing so the editor is recreated below.
                                ' The Tag read at the start of each case also gives the label its
                                ' position further down.
                                Select Case tblUserField_Search.DataType
                                    Case 0 'String DataType Text
                                        UserFieldLabelCtl = CType(UserFieldCtl.Tag, Infragistics.Win.Misc.UltraLabel)
                                        If TypeOf UserFieldCtl Is Infragistics.Win.UltraWinEditors.UltraTextEditor Then
                                            'Update Field
                                            UserFieldCtl.Location = New System.Drawing.Point(tblUserField_Search.PositionLeft, tblUserField_Search.PositionTop)
                                            ' Multiline is switched on the existing text editor in
                                            ' place, so changing that setting does not recreate
                                            ' the control.
                                            CType(UserFieldCtl, Infragistics.Win.UltraWinEditors.UltraTextEditor).Multiline = tblUserField_Search.MultiLine
                                            UserFieldCtl.Width = tblUserField_Search.Width
                                            UserFieldCtl.Height = tblUserField_Search.Height


                                        Else
                                            'Change Type
                                            'Remove Control and Label and Re-add
                                            If UserFieldLabelCtl IsNot Nothing Then
                                                'Find And Remove any Labels
                                                UserFieldLabelCtl.Parent.Controls.Remove(UserFieldLabelCtl)
                                                UserFieldLabelCtl = Nothing

                                            End If

                                            RemoveHandlers(UserFieldCtl)

                                            Me.UserFieldCtls.Remove(tblUserField_Search.UserField)

                                            UserFieldCtl.Parent.Controls.Remove(UserFieldCtl)
                                            UserFieldCtl = Nothing
                                        End If

                                    Case 1 'Date DataType Date
                                        UserFieldLabelCtl = CType(UserFieldCtl.Tag, Infragistics.Win.Misc.UltraLabel)
                                        ' For dates only the location is refreshed; the picker
                                        ' keeps the width and height it had when it was created.
                                        If TypeOf UserFieldCtl Is TortenixDatePicker Then
                                            'Update Field
                                            UserFieldCtl.Location = New System.Drawing.Point(tblUserField_Search.PositionLeft, tblUserField_Search.PositionTop)


                                        Else
                                            'Change Type

                                            'Remove Control and Label and Re-add


                                            If UserFieldLabelCtl IsNot Nothing Then
                                                'Find And Remove any Labels
                                                UserFieldLabelCtl.Parent.Controls.Remove(UserFieldLabelCtl)
                                                UserFieldLabelCtl = Nothing

                                            End If

                                            RemoveHandlers(UserFieldCtl)
                                            Me.UserFieldCtls.Remove(tblUserField_Search.UserField)

                                            UserFieldCtl.Parent.Controls.Remove(UserFieldCtl)
                                            UserFieldCtl = Nothing
                                        End If

                                    Case 2 'Integer DataType Integer
                                        UserFieldLabelCtl = CType(UserFieldCtl.Tag, Infragistics.Win.Misc.UltraLabel)
                                        ' Integer (2) and Decimal (5) both use UltraNumericEditor.
                                        ' Changing a field between those two types keeps the same
                                        ' control, handler and label and only switches
                                        ' NumericType. For example, a field changed from Integer
                                        ' to Decimal is refreshed with NumericType.Double and is
                                        ' not rebuilt.
                                        If TypeOf UserFieldCtl Is Infragistics.Win.UltraWinEditors.UltraNumericEditor Then
                                            'Update Field
                                            UserFieldCtl.Location = New System.Drawing.Point(tblUserField_Search.PositionLeft, tblUserField_Search.PositionTop)
                                            UserFieldCtl.Width = tblUserField_Search.Width
                                            UserFieldCtl.Height = tblUserField_Search.Height
                                            With CType(UserFieldCtl, Infragistics.Win.UltraWinEditors.UltraNumericEditor)
                                                .NumericType = Infragistics.Win.UltraWinEditors.NumericType.Integer
                                            End With


                                        Else
                                            'Change Type

                                            'Remove Control and Label and Re-add


                                            If UserFieldLabelCtl IsNot Nothing Then
                                                'Find And Remove any Labels
                                                UserFieldLabelCtl.Parent.Controls.Remove(UserFieldLabelCtl)
                                                UserFieldLabelCtl = Nothing

                                            End If

                                            RemoveHandlers(UserFieldCtl)
                                            Me.UserFieldCtls.Remove(tblUserField_Search.UserField)

                                            UserFieldCtl.Parent.Controls.Remove(UserFieldCtl)
                                            UserFieldCtl = Nothing
                                        End If

                                    Case 3 'Currency DataType Currency
                                        UserFieldLabelCtl = CType(UserFieldCtl.Tag, Infragistics.Win.Misc.UltraLabel)
                                        ' A Currency field whose editor is an UltraCurrencyEditor
                                        ' is refreshed in place. Any other editor is removed so
                                        ' the creation block makes a currency editor.
                                        If TypeOf UserFieldCtl Is Infragistics.Win.UltraWinEditors.UltraCurrencyEditor Then
                                            'Update Field
                                            UserFieldCtl.Location = New System.Drawing.Point(tblUserField_Search.PositionLeft, tblUserField_Search.PositionTop)
                                            UserFieldCtl.Width = tblUserField_Search.Width
                                            UserFieldCtl.Height = tblUserField_Search.Height


                                        Else
                                            'Change Type

                                            'Remove Control and Label and Re-add


                                            If UserFieldLabelCtl IsNot Nothing Then
                                                'Find And Remove any Labels
                                                UserFieldLabelCtl.Parent.Controls.Remove(UserFieldLabelCtl)
                                                UserFieldLabelCtl = Nothing

                                            End If


                                            RemoveHandlers(UserFieldCtl)

                                            Me.UserFieldCtls.Remove(tblUserField_Search.UserField)

                                            UserFieldCtl.Parent.Controls.Remove(UserFieldCtl)
                                            UserFieldCtl = Nothing
                                        End If

                                    Case 4 'Boolean DataType Boolean
                                        UserFieldLabelCtl = CType(UserFieldCtl.Tag, Infragistics.Win.Misc.UltraLabel)
                                        ' A check editor shows its caption through its own Text,
                                        ' so Label is copied there. Its Tag is Nothing, which
                                        ' leaves UserFieldLabelCtl Nothing and skips the label
                                        ' layout step.
                                        If TypeOf UserFieldCtl Is Infragistics.Win.UltraWinEditors.UltraCheckEditor Then
                                            'Update Field
                                            CType(UserFieldCtl, Infragistics.Win.UltraWinEditors.UltraCheckEditor).Text = tblUserField_Search.Label
                                            UserFieldCtl.Location = New System.Drawing.Point(tblUserField_Search.PositionLeft, tblUserField_Search.PositionTop)
                                            UserFieldCtl.Width = tblUserField_Search.Width
                                            UserFieldCtl.Height = tblUserField_Search.Height


                                        Else
                                            'Change Type

                                            'Remove Control and Label and Re-add


                                            If UserFieldLabelCtl IsNot Nothing Then
                                                'Find And Remove any Labels
                                                UserFieldLabelCtl.Parent.Controls.Remove(UserFieldLabelCtl)
                                                UserFieldLabelCtl = Nothing

                                            End If


                                            RemoveHandlers(UserFieldCtl)

                                            Me.UserFieldCtls.Remove(tblUserField_Search.UserField)
                                            UserFieldCtl.Parent.Controls.Remove(UserFieldCtl)
                                            UserFieldCtl = Nothing
                                        End If

                                    Case 5 'Decimal DataType Decimal
                                        UserFieldLabelCtl = CType(UserFieldCtl.Tag, Infragistics.Win.Misc.UltraLabel)
                                        If TypeOf UserFieldCtl Is Infragistics.Win.UltraWinEditors.UltraNumericEditor Then
                                            'Update Field
                                            UserFieldCtl.Location = New System.Drawing.Point(tblUserField_Search.PositionLeft, tblUserField_Search.PositionTop)
                                            UserFieldCtl.Width = tblUserField_Search.Width
                                            UserFieldCtl.Height = tblUserField_Search.Height
                                            With CType(UserFieldCtl, Infragistics.Win.UltraWinEditors.UltraNumericEditor)
                                                .NumericType = Infragistics.Win.UltraWinEditors.NumericType.Double
                                            End With


                                        Else
                                            'Change Type

                                            'Remove Control and Label and Re-add


                                            If UserFieldLabelCtl IsNot Nothing Then
                                                'Find And Remove any Labels
                                                UserFieldLabelCtl.Parent.Controls.Remove(UserFieldLabelCtl)
                                                UserFieldLabelCtl = Nothing

                                            End If

                                            RemoveHandlers(UserFieldCtl)
                                            Me.UserFieldCtls.Remove(tblUserField_Search.UserField)

                                            UserFieldCtl.Parent.Controls.Remove(UserFieldCtl)
                                            UserFieldCtl = Nothing
                                        End If

                                    Case 6 'Look Up
                                        UserFieldLabelCtl = CType(UserFieldCtl.Tag, Infragistics.Win.Misc.UltraLabel)
                                        If TypeOf UserFieldCtl Is Infragistics.Win.UltraWinEditors.UltraComboEditor Then
                                            'Update Field
                                            UserFieldCtl.Location = New System.Drawing.Point(tblUserField_Search.PositionLeft, tblUserField_Search.PositionTop)
                                            UserFieldCtl.Width = tblUserField_Search.Width
                                            UserFieldCtl.Height = tblUserField_Search.Height
                                            Dim combo_updt As Infragistics.Win.UltraWinEditors.UltraComboEditor = UserFieldCtl
                                            With CType(UserFieldCtl, Infragistics.Win.UltraWinEditors.UltraComboEditor)
                                                ' Rebinding DataSource refreshes the list from the
                                                ' field's current value-list items. ValueMember and
                                                ' DisplayMember name properties of those items.
                                                .DataSource = tblUserField_Search.tblUserFieldValueListItems
                                                .ValueMember = "UserFieldValueListID"
                                                .DisplayMember = "DisplayText"
                                            End With
                                            combo_updt = Nothing
                                        Else
                                            'Change Type

                                            'Remove Control and Label and Re-add


                                            If UserFieldLabelCtl IsNot Nothing Then
                                                'Find And Remove any Labels
                                                UserFieldLabelCtl.Parent.Controls.Remove(UserFieldLabelCtl)
                                                UserFieldLabelCtl = Nothing

                                            End If

                                            RemoveHandlers(UserFieldCtl)
                                            Me.UserFieldCtls.Remove(tblUserField_Search.UserField)

                                            UserFieldCtl.Parent.Controls.Remove(UserFieldCtl)
                                            UserFieldCtl = Nothing

                                        End If

                                End Select
                            End If
                        End If

                        ' Reached for new fields, for moved fields and for fields whose editor
                        ' type no longer matched. Each case builds the editor, sizes it from the
                        ' definition, places it in UserTabCtl (the fill panel or the tab page
                        ' chosen above) and wires FormDataChanged.
                        If UserFieldCtl Is Nothing Then

                            Select Case tblUserField_Search.DataType
                                Case 0 'String DataType Text
                                    UserFieldCtl = New Infragistics.Win.UltraWinEditors.UltraTextEditor
                                    UserFieldCtl.Location = New System.Drawing.Point(tblUserField_Search.PositionLeft, tblUserField_Search.PositionTop)
                                    CType(UserFieldCtl, Infragistics.Win.UltraWinEditors.UltraTextEditor).Multiline = tblUserField_Search.MultiLine
                                    ' Editor names are "_UserField_" followed by the field's Guid
                                    ' text, which keeps names unique across the form.
                                    UserFieldCtl.Name = "_UserField_" & tblUserField_Search.UserField.ToString
                                    UserFieldCtl.Width = tblUserField_Search.Width
                                    UserFieldCtl.Height = tblUserField_Search.Height
                                    ' A new text editor starts with empty text.
                                    UserFieldCtl.Text = ""

                                    UserTabCtl.Controls.Add(UserFieldCtl)

                                    UserFieldLabelCtl = New Infragistics.Win.Misc.UltraLabel
                                    UserTabCtl.Controls.Add(UserFieldLabelCtl)

                                    ' Storing the label in Tag is what lets later passes find and
                                    ' remove the label along with its editor.
                                    UserFieldCtl.Tag = UserFieldLabelCtl

                                    'Set Change Event
                                    AddHandler UserFieldCtl.TextChanged, AddressOf Me.FormDataChanged


                                ' A new date picker is given today's date and Checked set to
                                ' False. Unlike the other editors, it gets no width or height from
                                ' the definition.
                                Case 1 'Date DataType Date
                                    UserFieldCtl = New TortenixDatePicker
                                    UserFieldCtl.Location = New System.Drawing.Point(tblUserField_Search.PositionLeft, tblUserField_Search.PositionTop)
                                    UserFieldCtl.Name = "_UserField_" & tblUserField_Search.UserField.ToString


                                    With CType(UserFieldCtl, TortenixDatePicker)
                                        .Value = Now.Date
                                        .Checked = False
                                    End With

                                    UserTabCtl.Controls.Add(UserFieldCtl)

                                    UserFieldLabelCtl = New Infragistics.Win.Misc.UltraLabel
                                    UserTabCtl.Controls.Add(UserFieldLabelCtl)

                                    UserFieldCtl.Tag = UserFieldLabelCtl

                                    'Set Change Event
                                    AddHandler CType(UserFieldCtl, TortenixDatePicker).ValueChanged, AddressOf Me.FormDataChanged

                                Case 2 'Integer DataType Integer
                                    ' A new Integer field uses an UltraNumericEditor with Value 0
                                    ' and NumericType.Integer. The Decimal case below uses the
                                    ' same control with NumericType.Double.
                                    UserFieldCtl = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
                                    UserFieldCtl.Location = New System.Drawing.Point(tblUserField_Search.PositionLeft, tblUserField_Search.PositionTop)
                                    UserFieldCtl.Name = "_UserField_" & tblUserField_Search.UserField.ToString

                                    UserFieldCtl.Width = tblUserField_Search.Width
                                    UserFieldCtl.Height = tblUserField_Search.Height

                                    With CType(UserFieldCtl, Infragistics.Win.UltraWinEditors.UltraNumericEditor)
                                        .Value = 0
                                        .NumericType = Infragistics.Win.UltraWinEditors.NumericType.Integer
                                    End With

                                    UserTabCtl.Controls.Add(UserFieldCtl)

                                    UserFieldLabelCtl = New Infragistics.Win.Misc.UltraLabel
                                    UserTabCtl.Controls.Add(UserFieldLabelCtl)

                                    UserFieldCtl.Tag = UserFieldLabelCtl

                                    'Set Change Event
                                    AddHandler CType(UserFieldCtl, Infragistics.Win.UltraWinEditors.UltraNumericEditor).ValueChanged, AddressOf Me.FormDataChanged

                                Case 3 'Currency DataType Currency
                                    UserFieldCtl = New Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
                                    UserFieldCtl.Location = New System.Drawing.Point(tblUserField_Search.PositionLeft, tblUserField_Search.PositionTop)
                                    UserFieldCtl.Name = "_UserField_" & tblUserField_Search.UserField.ToString
                                    UserFieldCtl.Width = tblUserField_Search.Width
                                    UserFieldCtl.Height = tblUserField_Search.Height

                                    With CType(UserFieldCtl, Infragistics.Win.UltraWinEditors.UltraCurrencyEditor)
                                        .Value = 0
                                    End With

                                    UserTabCtl.Controls.Add(UserFieldCtl)

                                    UserFieldLabelCtl = New Infragistics.Win.Misc.UltraLabel
                                    UserTabCtl.Controls.Add(UserFieldLabelCtl)

                                    UserFieldCtl.Tag = UserFieldLabelCtl

                                    'Set Change Event
                                    AddHandler CType(UserFieldCtl, Infragistics.Win.UltraWinEditors.UltraCurrencyEditor).ValueChanged, AddressOf Me.FormDataChanged

                                Case 4 'Boolean DataType Boolean
                                    ' Boolean fields get no separate label. UserFieldLabelCtl is
                                    ' still Nothing here (set at the top of the field, or cleared
                                    ' during teardown), so the label step below is skipped for
                                    ' them.
                                    UserFieldCtl = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
                                    UserFieldCtl.Location = New System.Drawing.Point(tblUserField_Search.PositionLeft, tblUserField_Search.PositionTop)
                                    UserFieldCtl.Name = "_UserField_" & tblUserField_Search.UserField.ToString
                                    UserFieldCtl.Width = tblUserField_Search.Width
                                    UserFieldCtl.Height = tblUserField_Search.Height

                                    With CType(UserFieldCtl, Infragistics.Win.UltraWinEditors.UltraCheckEditor)
                                        .Text = tblUserField_Search.Label
                                        .Checked = False
                                    End With


                                    UserTabCtl.Controls.Add(UserFieldCtl)

                                    'Set Change Event
                                    AddHandler CType(UserFieldCtl, Infragistics.Win.UltraWinEditors.UltraCheckEditor).CheckedChanged, AddressOf Me.FormDataChanged

                                Case 5 'Decimal DataType Decimal
                                    UserFieldCtl = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
                                    UserFieldCtl.Location = New System.Drawing.Point(tblUserField_Search.PositionLeft, tblUserField_Search.PositionTop)
                                    UserFieldCtl.Name = "_UserField_" & tblUserField_Search.UserField.ToString

                                    UserFieldCtl.Width = tblUserField_Search.Width
                                    UserFieldCtl.Height = tblUserField_Search.Height

                                    With CType(UserFieldCtl, Infragistics.Win.UltraWinEditors.UltraNumericEditor)
                                        .Value = 0
                                        .NumericType = Infragistics.Win.UltraWinEditors.NumericType.Double
                                    End With

                                    UserTabCtl.Controls.Add(UserFieldCtl)

                                    UserFieldLabelCtl = New Infragistics.Win.Misc.UltraLabel
                                    UserTabCtl.Controls.Add(UserFieldLabelCtl)

                                    UserFieldCtl.Tag = UserFieldLabelCtl

                                    'Set Change Event
                                    AddHandler CType(UserFieldCtl, Infragistics.Win.UltraWinEditors.UltraNumericEditor).ValueChanged, AddressOf Me.FormDataChanged

                                Case 6 'Look Up
                                    ' A new lookup combo is bound to the field's value-list items
                                    ' with the same members that the refresh path above sets.
                                    UserFieldCtl = New Infragistics.Win.UltraWinEditors.UltraComboEditor
                                    UserFieldCtl.Location = New System.Drawing.Point(tblUserField_Search.PositionLeft, tblUserField_Search.PositionTop)
                                    UserFieldCtl.Name = "_UserField_" & tblUserField_Search.UserField.ToString

                                    UserFieldCtl.Width = tblUserField_Search.Width
                                    UserFieldCtl.Height = tblUserField_Search.Height

                                    With CType(UserFieldCtl, Infragistics.Win.UltraWinEditors.UltraComboEditor)
                                        .DataSource = tblUserField_Search.tblUserFieldValueListItems
                                        .ValueMember = "UserFieldValueListID"
                                        .DisplayMember = "DisplayText"
                                    End With

                                    UserTabCtl.Controls.Add(UserFieldCtl)

                                    UserFieldLabelCtl = New Infragistics.Win.Misc.UltraLabel
                                    UserTabCtl.Controls.Add(UserFieldLabelCtl)

                                    UserFieldCtl.Tag = UserFieldLabelCtl

                                    'Set Change Event
                                    AddHandler CType(UserFieldCtl, Infragistics.Win.UltraWinEditors.UltraComboEditor).ValueChanged, AddressOf Me.FormDataChanged

                            End Select

                            ' Every path into this block left the field's key out of the
                            ' dictionary, so Add registers the new editor without a duplicate-key
                            ' clash.
                            Me.UserFieldCtls.Add(tblUserField_Search.UserField, UserFieldCtl)
                        End If

                        ' The label is sized to its text plus ":" and placed to the left of the
                        ' field, ending 2 pixels before it. Example: PositionLeft 200, PositionTop
                        ' 50, measured text 40.3 by 13.2 gives X = CInt(149.7) = 150, width 48,
                        ' height 21, so the label spans 150 to 198.
                        If UserFieldLabelCtl IsNot Nothing Then
                            Dim labelText As System.Drawing.SizeF
                            ' The measuring Graphics is created from the form and disposed by
                            ' Using after the single measurement.
                            Using g As System.Drawing.Graphics = CreateGraphics()
                                labelText = g.MeasureString(tblUserField_Search.Label & ":", UserFieldLabelCtl.Font)
                            End Using
                            UserFieldLabelCtl.Location = New System.Drawing.Point(CInt(tblUserField_Search.PositionLeft - labelText.Width - 10), tblUserField_Search.PositionTop)
                            UserFieldLabelCtl.Width = CInt(labelText.Width + 8)
                            UserFieldLabelCtl.Height = CInt(labelText.Height + 8)
                            UserFieldLabelCtl.Text = tblUserField_Search.Label & ":"
                        End If

                        ' Worked example: Left 230, Top 45 gives 230\50 = 4 and 45\10 = 4, so the
                        ' key is "100004/100004/" plus the Guid. Offsetting by 100000 keeps every
                        ' number at the same digit count, so string order follows numeric order.
                        ' Sorting is by 50-pixel column first and then by 10-pixel row, and the
                        ' Guid suffix keeps keys unique when two editors fall in the same bucket.
                        Dim sortString = CStr(100000 + UserFieldCtl.Left \ 50) & "/" & CStr(100000 + CStr(UserFieldCtl.Top \ 10)) & "/" & tblUserField_Search.UserField.ToString
                        tmpUserFieldList.Add(sortString, UserFieldCtl)
                    End If
                Next

                'Force Tab Order
                Dim useTabOrdering As Integer = 1000
                ' TabIndex values are assigned from 1000 upward in key order. The user fields
                ' therefore follow, column by column, any control with a TabIndex below 1000, and
                ' the numbering restarts at 1000 for each tab.
                For Each UserFieldCtl In tmpUserFieldList.Values
                    UserFieldCtl.TabIndex = useTabOrdering
                    useTabOrdering += 1
                Next
            End If
        Next

    End Sub

    ''' <summary>
    ''' Detaches FormDataChanged from the event that the creation code attached for the control's
    ''' type. It is called before an editor is discarded. A control of any other type is left as is,
    ''' and RemoveHandler on a delegate that was never attached does nothing.
    ''' </summary>
    Private Sub RemoveHandlers(ByVal ctl As Control)
        If TypeOf ctl Is Infragistics.Win.UltraWinEditors.UltraTextEditor Then
            RemoveHandler ctl.TextChanged, AddressOf Me.FormDataChanged
        ElseIf TypeOf ctl Is Tortenix.Dashboard.TortenixDatePicker Then
            RemoveHandler CType(ctl, TortenixDatePicker).ValueChanged, AddressOf Me.FormDataChanged
        ElseIf TypeOf ctl Is Infragistics.Win.UltraWinEditors.UltraCurrencyEditor Then
            RemoveHandler CType(ctl, Infragistics.Win.UltraWinEditors.UltraCurrencyEditor).ValueChanged, AddressOf Me.FormDataChanged
        ElseIf TypeOf ctl Is Infragistics.Win.UltraWinEditors.UltraCheckEditor Then
            RemoveHandler CType(ctl, Infragistics.Win.UltraWinEditors.UltraCheckEditor).CheckedChanged, AddressOf Me.FormDataChanged
        ElseIf TypeOf ctl Is Infragistics.Win.UltraWinEditors.UltraNumericEditor Then
            RemoveHandler CType(ctl, Infragistics.Win.UltraWinEditors.UltraNumericEditor).ValueChanged, AddressOf Me.FormDataChanged
        ElseIf TypeOf ctl Is Infragistics.Win.UltraWinEditors.UltraComboEditor Then
            RemoveHandler CType(ctl, Infragistics.Win.UltraWinEditors.UltraComboEditor).ValueChanged, AddressOf Me.FormDataChanged
        End If

    End Sub

    ''' <summary>
    ''' Looks for a control named "_UserField_" followed by the given value. It first checks the
    ''' direct children of ParentCtl, then searches each child that has children of its own, and
    ''' returns the first match or Nothing.
    ''' </summary>
    Private Function FindControl(ByVal ParentCtl As Control, ByVal UserField As Integer) As Control
        For Each ctl As Control In ParentCtl.Controls
            If ctl.Name = "_UserField_" & CStr(UserField) Then
                Return ctl
            End If
        Next

        ' The recursion runs only after a full pass over the direct children, so a match at a
        ' shallower level wins over one nested deeper.
        For Each ctl As Control In ParentCtl.Controls
            If ctl.HasChildren Then
                Dim foundctl = FindControl(ctl, UserField)
                If foundctl IsNot Nothing Then
                    Return foundctl
                End If
            End If
        Next

        Return Nothing

    End Function

    ''' <summary>
    ''' Returns the first tab whose Key equals Key. A tab with a blank Key is matched on its Text
    ''' instead. Nothing is returned when no tab matches.
    ''' </summary>
    Private Function FindTab(ByVal Key As String) As Infragistics.Win.UltraWinTabControl.UltraTab
        ' The UltraTab created here is replaced by the first item the loop assigns, so it only
        ' gives the variable a starting value.
        Dim searchTab As New Infragistics.Win.UltraWinTabControl.UltraTab

        For Each searchTab In Me.MainTabCtl.Tabs
            If searchTab.Key <> "" Then
                If searchTab.Key = Key Then
                    Return searchTab
                End If
            Else
                If searchTab.Text = Key Then
                    Return searchTab
                End If
            End If
        Next

        Return Nothing
    End Function 'FindTab

    ''' <summary>
    ''' Attaches FormDataChanged using the same DataType-to-event mapping as the creation block. The
    ''' control must already be the editor type for that DataType, or CType throws
    ''' InvalidCastException. A DataType outside 0 to 6 attaches nothing.
    ''' </summary>
    Private Sub AddChangeEvent(ByVal ctl As Control, ByVal DataType As Integer)
        'Set Change Event
        Select Case DataType
            Case 0 'String DataType Text
                AddHandler ctl.TextChanged, AddressOf Me.FormDataChanged

            Case 1 'Date DataType Date

                AddHandler CType(ctl, TortenixDatePicker).ValueChanged, AddressOf Me.FormDataChanged

            Case 2 'Integer DataType Integer

                AddHandler CType(ctl, Infragistics.Win.UltraWinEditors.UltraNumericEditor).ValueChanged, AddressOf Me.FormDataChanged

            Case 3 'Currency DataType Currency

                AddHandler CType(ctl, Infragistics.Win.UltraWinEditors.UltraCurrencyEditor).ValueChanged, AddressOf Me.FormDataChanged

            Case 4 'Boolean DataType Boolean

                AddHandler CType(ctl, Infragistics.Win.UltraWinEditors.UltraCheckEditor).CheckedChanged, AddressOf Me.FormDataChanged

            Case 5 'Decimal DataType Decimal

                AddHandler CType(ctl, Infragistics.Win.UltraWinEditors.UltraNumericEditor).ValueChanged, AddressOf Me.FormDataChanged
            Case 6 'Look Up

                AddHandler CType(ctl, Infragistics.Win.UltraWinEditors.UltraComboEditor).ValueChanged, AddressOf Me.FormDataChanged

        End Select

    End Sub


    ''' <summary>
    ''' The base version has an empty body; a derived form that overrides it supplies the loading
    ''' behaviour.
    ''' </summary>
    Public Overridable Overloads Function Populate(ByVal DisplayType As Tortenix.CoreV4.formDisplayType, ByVal ID As System.Guid) As System.Guid


    End Function

    ''' <summary>
    ''' The base version always returns False.
    ''' </summary>
    Public Overridable Overloads Function UpdateOK() As Boolean

        Return False
    End Function

    ''' <summary>
    ''' The base version does nothing.
    ''' </summary>
    Public Overridable Overloads Sub UpdateData()

    End Sub

    ''' <summary>
    ''' The base version always returns an empty string.
    ''' </summary>
    Public Overridable Overloads Function ValidateData() As String

        Return ""
    End Function


End Class
