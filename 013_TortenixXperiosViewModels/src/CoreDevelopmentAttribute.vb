Namespace VBC

    ''' <summary>
    ''' Development note on a member (what is still to be done with it). It carries the note only.
    ''' </summary>
    <AttributeUsage(AttributeTargets.All, AllowMultiple:=True)>
    Public Class CoreDevelopmentAttribute
        Inherits Attribute

        Public Sub New(Note As String)
            Me.Note = Note
        End Sub

        Public ReadOnly Property Note As String

    End Class

End Namespace
