Namespace Hotkeys

    ''' <summary>
    '''     One key combination: the key and its modifier keys.
    ''' </summary>
    Public Class Hotkey

        Public Sub New(ByVal key As Keys, ByVal modifiers As Keys)
            Me.Key = key
            Me.Modifiers = modifiers
        End Sub

        Public ReadOnly Property Key As Keys

        Public ReadOnly Property Modifiers As Keys

    End Class

End Namespace
