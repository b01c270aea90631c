Imports Xunit
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports Tortenix.DataObject.Models

''' <summary>
''' The V4 user field editor (006 frmUserFieldEdit) under Windows Forms: adding a list item opens
''' the new item's text for typing, and applying the changes carries the typed text to the field.
''' The V4 SQL interface (006 frmSql): a statement that alters records asks for the support
''' password before it runs.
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

    <Theory>
    <InlineData("  UPDATE tblPupil SET SchoolID = (SELECT TOP 1 ContactID FROM tblContact)")>
    <InlineData("-- move the pupils" & vbCrLf & "UPDATE tblPupil SET SchoolID = (SELECT TOP 1 ContactID FROM tblContact)")>
    <InlineData("INSERT INTO tblNote (NoteDsc) VALUES ('Term starts')")>
    Public Sub SqlInterface_AStatementThatAltersRecords_AsksForTheSupportPasswordBeforeItRuns(Statement As String)
        Dim Ran As New List(Of String)
        Dim Services As New V4FormTests.DataServices
        For Each Operation In {"GetQuerySchemaInfo", "ExecuteSelectQuery", "ExecuteNonQuery"}
            Dim Name = Operation
            Services.Answers(Name) = Function(Args)
                                         Ran.Add(Name)
                                         Return Nothing
                                     End Function
        Next

        Using Session As V4FormSession = V4WizardAndFormTests.OpenSession(90441, "SQLInterface", "SQL Interface")
            Services.HostIn(Session, ("SqlManager", "SQL"))
            Dim Asked As New List(Of String)
            Dim Sql As New Tortenix.Dashboard.frmSql
            ' The user cancels each dialog the statement brings up.
            Dim Cancel As New Timer With {.Interval = 200}
            AddHandler Cancel.Tick, Sub()
                                        For Each Dialog In Application.OpenForms.Cast(Of Form).Where(Function(F) F.Modal).ToList
                                            Asked.Add(Dialog.Text)
                                            Dialog.Close()
                                        Next
                                    End Sub
            Try
                Sql.Show()
                Sql.Controls.Find("txtSQL", True).Single.Text = Statement
                Cancel.Start()

                Assert.False(Sql.StartProcess())
                ' Nothing ran; the support password was asked for, and with none given refused.
                Assert.Empty(Ran)
                Assert.NotEmpty(Asked)
            Finally
                Cancel.Dispose()
                Sql.Dispose()
            End Try
        End Using
    End Sub

End Class
