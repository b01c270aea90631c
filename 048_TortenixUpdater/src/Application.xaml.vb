''' <summary>
''' Contains only the empty application class; it defines no members.
''' </summary>
Class Application

End Class
