''' <summary>
''' Active panel properties stream (each row when no collapsed panels)
''' </summary>
Friend Class ActivePanelItem
    Friend Property ActiveBarKey As String
    Friend Property FunctionKey As String
    Friend Property Link As String
    Friend Property Desc As String

    ''' <summary>
    ''' Values are stored as passed, with no checks for Nothing or empty text.
    ''' </summary>
    Public Sub New(ActiveBarKey As String, FunctionKey As String, Link As String, Desc As String)
        Me.FunctionKey = FunctionKey
        Me.Link = Link
        Me.Desc = Desc
        Me.ActiveBarKey = ActiveBarKey
    End Sub

End Class
