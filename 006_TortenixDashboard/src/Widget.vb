''' <summary>
''' Widget object to simplify IDashboard interface usage
''' </summary>
Friend Class Widget

    Friend Property Type As System.Type
    Friend Property PluginKey As String
    ''' <summary>
    ''' Column index, 0 unless the constructor supplies one.
    ''' </summary>
    Friend Property DisplayColumn As Byte = 0
    Friend Property Instance As Object

    ''' <summary>
    ''' Instance stays Nothing until CreateInstance is called.
    ''' </summary>
    Friend Sub New(ByVal PluginKey As String, Type As Type, ByVal DisplayColumn As Byte)
        Me.PluginKey = PluginKey
        Me.Instance = Nothing
        Me.Type = Type
        Me.DisplayColumn = DisplayColumn
    End Sub

    ''' <summary>
    ''' Uses the type's parameterless constructor and replaces any earlier instance.
    ''' </summary>
    Friend Sub CreateInstance()
        Me.Instance = Activator.CreateInstance(Me.Type)
    End Sub

End Class
