Imports Xunit
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports Tortenix.DataObject.Models

''' <summary>
''' The V4 user field editor (006 frmUserFieldEdit) under Windows Forms: adding a list item opens
''' the new item's text for typing, and applying the changes carries the typed text to the field.
''' </summary>
' Mono's Windows Forms lays out text through libgdiplus and Pango, which are not safe on two
' threads at once: the forms are tested one at a time, in the V4 form tests' collection.
<Collection("V4 data services")>
Public Class BuildAndSqlTests

    <Fact>
    Public Sub UserFieldEdit_AddListItem_TypedTextIsTheNewItemsText()
        Dim Field As New tblUserField
        Dim Editor As New Tortenix.Dashboard.frmUserFieldEdit
        Try
            Editor.Display(Tortenix.Dashboard.frmUserFieldEdit.DisplayMode.EditUserField, New tblUserTab, Field)
            Editor.ToolClick(New ToolClickEventArgs(New ButtonTool("UserFieldEdit_AddListItem"), Nothing))

            ' The new item's text cell is in edit mode: its editor holds "New Item" for the user to type over.
            Dim Grid = CType(Editor.Controls.Find("dgValueListItems", True).Single, UltraGrid)
            Dim CellEditor = Grid.Controls.OfType(Of TextBox).Single
            Assert.Equal("New Item", CellEditor.Text)
            CellEditor.Text = "Grade 5"

            Editor.ApplyChanges()

            Assert.Equal("Grade 5", Field.tblUserFieldValueListItems.Single.DisplayText)
        Finally
            Editor.Modified = False
            Editor.Dispose()
        End Try
    End Sub

End Class
