''' <summary>
''' Clears the function key, then calls the overridable SetFunctionKey so derived forms can assign
''' it.
''' </summary>
Public Class frmBase
    Public m_FunctionKey As String

    Protected Friend Overridable Sub SetFunctionKey()
    End Sub

    Public Sub New()
        InitializeComponent()
        m_FunctionKey = ""
        SetFunctionKey()
    End Sub


End Class
