' Copies the values typed into the record card's user-field editors into the rows held in
' wrapUserData and saves them, or flags every one of those rows deleted and saves. UpdateUserData
' walks UserFieldCtls by user-field key and looks up the field's definition in tblUserTabList to
' learn its data type. It casts the control to the matching editor, then either overwrites the row
' already stored for that field and RecordCardDTO.RecordCardID or adds a new one. Both methods
' finish by handing UpdateContext and wrapUserData to a UserData object opened with
' Common.ConnectionKey, so both must be set up before either method runs.
Imports System.ComponentModel
Imports System.ServiceModel
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Communication
Imports Tortenix.DataObject.Models
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.UIComponents

Partial Public Class frmRecordCardBase
    Inherits frmBase

#Region "Properties"

    'Declare an UpdateContext so we can get access everywhere

    'Binding list to hold all of our stuff

#End Region

#Region "User Data"

    ''' <summary>
    ''' Works as an update-or-insert for each field. An existing row is always overwritten with the
    ''' control's current value, even an empty one. A new row is only added when the control holds
    ''' something other than its blank state, so untouched fields create no rows.
    ''' </summary>
    Private Sub UpdateUserData()

        'We don't want to add duplicates.  Lets look for data.
        Dim filled As Boolean = False

        'Run through all of the control and check if data was entered
        For Each UserFieldCtlKey In UserFieldCtls.Keys

            ' filled must be reset for every field; otherwise a match found for an earlier field
            ' would stop a new row being added for a later one.
            filled = False

            'Find the tblUserField record
            Dim tblUserField = (From tblUserTab In tblUserTabList
                                From tblUserTabFields In tblUserTab.tblUserFields
                                Where tblUserTabFields.UserField = UserFieldCtlKey
                                Select tblUserTabFields).FirstOrDefault

            'Make sure the field is there and assigned to a tab.
            If tblUserField IsNot Nothing Then
                ' Fields not found under any tab are skipped. DataType decides which editor type
                ' the control is cast to, so a control of a different type than its DataType makes
                ' CType throw and stops the save.
                Select Case tblUserField.DataType
                    Case ntypeUserDataTypes.eTextString
                        Dim txt As Infragistics.Win.UltraWinEditors.UltraTextEditor = CType(UserFieldCtls(UserFieldCtlKey), Infragistics.Win.UltraWinEditors.UltraTextEditor)

                        ' A row belongs to this field only when both the field key and this card's
                        ' RecordCardID match; the first such row is used and the search stops.
                        For Each tblUserDataText As tblUserDataText In wrapUserData.tblUserDataTexts
                            If tblUserDataText.UserField = UserFieldCtlKey AndAlso tblUserDataText.KeyValue = RecordCardDTO.RecordCardID Then
                                ' Clearing a text box stores an empty string in the existing row
                                ' rather than removing it.
                                tblUserDataText.UserData = txt.Text
                                filled = True
                                Exit For
                            End If
                        Next

                        ' Only non-empty text creates a row, so a blank text field with no stored
                        ' row stays absent.
                        If Not filled AndAlso txt.Text <> "" Then

                            Dim tblUserDataText As New tblUserDataText
                            tblUserDataText.UserDataText = Guid.NewGuid
                            tblUserDataText.UserField = UserFieldCtlKey
                            tblUserDataText.KeyValue = RecordCardDTO.RecordCardID
                            tblUserDataText.UserData = txt.Text

                            wrapUserData.tblUserDataTexts.Add(tblUserDataText)
                        End If
                    Case ntypeUserDataTypes.eSmallDateTime
                        Dim dtp As TortenixDatePicker = CType(UserFieldCtls(UserFieldCtlKey), TortenixDatePicker)
                        For Each tblUserDataSDT As tblUserDataSmallDateTime In wrapUserData.tblUserDataSmallDateTimes
                            If tblUserDataSDT.UserField = UserFieldCtlKey AndAlso tblUserDataSDT.KeyValue = RecordCardDTO.RecordCardID Then
                                ' An unchecked date picker clears the stored date to Nothing
                                ' instead of deleting the row.
                                If dtp.Checked = True Then
                                    tblUserDataSDT.UserData = dtp.Value
                                Else
                                    tblUserDataSDT.UserData = Nothing
                                End If
                                filled = True
                                Exit For
                            End If
                        Next

                        ' A new date row is only made when the picker is checked, so an unchecked
                        ' picker on a card with no stored date adds nothing.
                        If filled = False AndAlso dtp.Checked = True Then
                            Dim tblUserDataSDT As New tblUserDataSmallDateTime
                            tblUserDataSDT.UserDataSmallDateTime = Guid.NewGuid
                            tblUserDataSDT.UserField = UserFieldCtlKey
                            tblUserDataSDT.KeyValue = RecordCardDTO.RecordCardID
                            If dtp.Checked = True Then
                                tblUserDataSDT.UserData = dtp.Value
                            Else
                                tblUserDataSDT.UserData = Nothing
                            End If

                            wrapUserData.tblUserDataSmallDateTimes.Add(tblUserDataSDT)
                        End If
                    Case ntypeUserDataTypes.eInteger
                        Dim nummy As Infragistics.Win.UltraWinEditors.UltraNumericEditor = CType(UserFieldCtls(UserFieldCtlKey), Infragistics.Win.UltraWinEditors.UltraNumericEditor)

                        For Each tblUserDataInt As tblUserDataInt In wrapUserData.tblUserDataInts
                            If tblUserDataInt.UserField = UserFieldCtlKey AndAlso tblUserDataInt.KeyValue = RecordCardDTO.RecordCardID Then
                                ' Example: if the field already has a row and the editor shows 0,
                                ' the row is saved as 0; if there is no row, 0 is treated as empty
                                ' and nothing is added.
                                tblUserDataInt.UserData = CType(nummy.Value, Integer)
                                filled = True
                                Exit For
                            End If
                        Next

                        ' Zero counts as "no value" here, so a field whose intended value is 0
                        ' never gets a new row.
                        If Not filled AndAlso nummy.Value <> 0 Then
                            Dim tblUserDataInt As New tblUserDataInt
                            tblUserDataInt.UserDataInt = Guid.NewGuid
                            tblUserDataInt.UserField = UserFieldCtlKey
                            tblUserDataInt.KeyValue = RecordCardDTO.RecordCardID
                            tblUserDataInt.UserData = CType(nummy.Value, Integer)

                            wrapUserData.tblUserDataInts.Add(tblUserDataInt)
                        End If
                    ' Money values are stored as Single in tblUserDataReals, the same collection
                    ' percent fields use; the UserField key keeps them apart.
                    Case ntypeUserDataTypes.eMoney
                        Dim curr As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor = CType(UserFieldCtls(UserFieldCtlKey), Infragistics.Win.UltraWinEditors.UltraCurrencyEditor)

                        For Each tblUserDataReal As tblUserDataReal In wrapUserData.tblUserDataReals
                            If tblUserDataReal.UserField = UserFieldCtlKey AndAlso tblUserDataReal.KeyValue = RecordCardDTO.RecordCardID Then
                                ' The conversion to Single can lose precision for large or finely
                                ' divided amounts.
                                tblUserDataReal.UserData = CType(curr.Value, Single)
                                filled = True
                                Exit For
                            End If
                        Next

                        ' As with integers, a zero amount only creates nothing when no row exists
                        ' yet.
                        If Not filled AndAlso curr.Value <> 0 Then
                            Dim tblUserDataReal As New tblUserDataReal
                            tblUserDataReal.UserDataReal = Guid.NewGuid
                            tblUserDataReal.UserField = UserFieldCtlKey
                            tblUserDataReal.KeyValue = RecordCardDTO.RecordCardID
                            tblUserDataReal.UserData = CType(curr.Value, Single)

                            wrapUserData.tblUserDataReals.Add(tblUserDataReal)
                        End If
                    Case ntypeUserDataTypes.eBit
                        Dim cbx As Infragistics.Win.UltraWinEditors.UltraCheckEditor = CType(UserFieldCtls(UserFieldCtlKey), Infragistics.Win.UltraWinEditors.UltraCheckEditor)

                        For Each tblUserDataBit As tblUserDataBit In wrapUserData.tblUserDataBits
                            If tblUserDataBit.UserField = UserFieldCtlKey AndAlso tblUserDataBit.KeyValue = RecordCardDTO.RecordCardID Then
                                ' An existing bit row takes False when the box is cleared, rather
                                ' than being removed.
                                tblUserDataBit.UserData = cbx.Checked
                                filled = True
                                Exit For
                            End If
                        Next

                        ' Only a checked box creates a row, so False is never inserted, only
                        ' written over an existing True.
                        If Not filled AndAlso cbx.Checked Then
                            Dim tblUserDataBit As New tblUserDataBit
                            tblUserDataBit.UserDataBit = Guid.NewGuid
                            tblUserDataBit.UserField = UserFieldCtlKey
                            tblUserDataBit.KeyValue = RecordCardDTO.RecordCardID
                            tblUserDataBit.UserData = cbx.Checked

                            wrapUserData.tblUserDataBits.Add(tblUserDataBit)
                        End If
                    ' Percent fields use a numeric editor but share tblUserDataReals and the
                    ' Single conversion with money fields.
                    Case ntypeUserDataTypes.ePercent
                        Dim real As Infragistics.Win.UltraWinEditors.UltraNumericEditor = CType(UserFieldCtls(UserFieldCtlKey), Infragistics.Win.UltraWinEditors.UltraNumericEditor)

                        For Each tblUserDataReal As tblUserDataReal In wrapUserData.tblUserDataReals
                            If tblUserDataReal.UserField = UserFieldCtlKey AndAlso tblUserDataReal.KeyValue = RecordCardDTO.RecordCardID Then
                                tblUserDataReal.UserData = CType(real.Value, Single)
                                filled = True
                                Exit For
                            End If
                        Next

                        If Not filled AndAlso real.Value <> 0 Then
                            Dim tblUserDataReal As New tblUserDataReal
                            tblUserDataReal.UserDataReal = Guid.NewGuid
                            tblUserDataReal.UserField = UserFieldCtlKey
                            tblUserDataReal.KeyValue = RecordCardDTO.RecordCardID
                            tblUserDataReal.UserData = CType(real.Value, Single)

                            wrapUserData.tblUserDataReals.Add(tblUserDataReal)
                        End If
                    Case ntypeUserDataTypes.eList
                        Dim cmbo As Infragistics.Win.UltraWinEditors.UltraComboEditor = CType(UserFieldCtls(UserFieldCtlKey), Infragistics.Win.UltraWinEditors.UltraComboEditor)

                        ' List rows are matched on UserFieldID rather than UserField, unlike the
                        ' other row types.
                        For Each tblUserDataValueList As tblUserDataValueList In wrapUserData.tblUserDataValueLists
                            ' The IsItemInList check means text typed into the combo that matches
                            ' no item leaves the stored choice unchanged.
                            If tblUserDataValueList.UserFieldID = UserFieldCtlKey AndAlso tblUserDataValueList.KeyValue = RecordCardDTO.RecordCardID AndAlso cmbo.IsItemInList Then
                                ' The combo's Value is the chosen item's Guid, which is stored as
                                ' the selected list item.
                                tblUserDataValueList.UserFieldValueListItemID = CType(cmbo.Value, Guid)
                                filled = True
                                Exit For
                            End If
                        Next

                        ' A new list row needs both a selected value and a match to a real list
                        ' item.
                        If Not filled AndAlso cmbo.Value IsNot Nothing AndAlso cmbo.IsItemInList Then
                            Dim tblUserDataValueList As New tblUserDataValueList
                            tblUserDataValueList.UserDataValueListID = Guid.NewGuid
                            tblUserDataValueList.UserFieldID = UserFieldCtlKey
                            tblUserDataValueList.KeyValue = RecordCardDTO.RecordCardID
                            tblUserDataValueList.UserFieldValueListItemID = CType(cmbo.Value, Guid)

                            wrapUserData.tblUserDataValueLists.Add(tblUserDataValueList)
                        End If
                End Select
            End If
        Next

        'Finally, Save the User data
        Using DAO As New UserData(Common.ConnectionKey)
            ' One save call sends every change collected above together; Using disposes the data
            ' object even if the save throws.
            DAO.UpdateUserData(UpdateContext, wrapUserData)
        End Using

    End Sub

    ''' <summary>
    ''' Clears all user data for the card by flagging each loaded row in the six typed collections
    ''' rather than removing it, so the save call can see which rows to delete.
    ''' </summary>
    Private Sub DeleteUserData()

        'wrapUserData
        For Each otblUserDataText In wrapUserData.tblUserDataTexts
            ' The rows stay in wrapUserData after being flagged, so the same wrapper still holds
            ' them when it is passed to UpdateUserData below.
            otblUserDataText.MarkAsDeleted()
        Next

        'wrapUserData
        For Each otblUserDataSDT In wrapUserData.tblUserDataSmallDateTimes
            otblUserDataSDT.MarkAsDeleted()
        Next
        'wrapUserData

        For Each otblUserDataBit In wrapUserData.tblUserDataBits
            otblUserDataBit.MarkAsDeleted()
        Next

        ' Money and percent rows are both removed by this one loop, since both types live in
        ' tblUserDataReals.
        For Each otblUserDataReal In wrapUserData.tblUserDataReals
            otblUserDataReal.MarkAsDeleted()
        Next

        For Each otblUserDataInt In wrapUserData.tblUserDataInts
            otblUserDataInt.MarkAsDeleted()
        Next

        ' List selections are flagged too, so no stored choice for this card survives the delete.
        For Each otblUserDataValueList In wrapUserData.tblUserDataValueLists
            otblUserDataValueList.MarkAsDeleted()
        Next

        ' This is the same save call UpdateUserData makes; only the deletion flags set above make
        ' it remove rows instead of writing them.
        Using DAO As New UserData(Common.ConnectionKey)
            DAO.UpdateUserData(UpdateContext, wrapUserData)
        End Using

    End Sub

#End Region

End Class
