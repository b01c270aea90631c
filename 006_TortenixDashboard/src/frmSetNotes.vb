' Edits a block of notes: display shows the given notes, and ApplyChanges copies the edited text
' back into CurrentNotes, sets HasChanges and closes the form.
Imports Tortenix.DataProxy

Public Class frmSetNotes

    Public HasChanges As Boolean = False
    Public CurrentNotes As String = ""
    Sub New()
        InitializeComponent()
        Modified = True
    End Sub

    Public Sub display(ByVal CurrentNotes As String)
        Me.CurrentNotes = CurrentNotes
        Me.txtNotes.Text = Me.CurrentNotes
    End Sub

    Public Overrides Sub ApplyChanges()
        CurrentNotes = Me.txtNotes.Text
        HasChanges = True
        Modified = False
        Me.Close()
    End Sub
End Class
