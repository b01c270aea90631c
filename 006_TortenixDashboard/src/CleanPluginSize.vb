''' <summary>
''' Plugin display settings from end-user settings
''' </summary>
Public Class DisplaySettings

    ''' <summary>
    ''' Keyed by plugin key, with one serialized line per entry.
    ''' </summary>
    Public List As Generic.Dictionary(Of String, DisplaySetting)

    Sub New()
        List = New Generic.Dictionary(Of String, DisplaySetting)()
    End Sub

    ''' <summary>
    ''' Serialize Settings
    ''' </summary>
    Public Function Serialize() As String
        Dim sb As New System.Text.StringBuilder

        ' Each entry becomes "key|DisplayStyle|GroupInfo" and a line break; for example, key "A",
        ' style 1 and group "g" give "A|1|g".
        For Each key In List.Keys
            sb.Append(key & "|")
            sb.Append(List(key).DisplayStyle & "|")
            sb.Append(List(key).GroupInfo)
            sb.AppendLine()
        Next

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Replaces every entry; empty input leaves the list empty.
    ''' </summary>
    Public Sub DeSerialize(ByVal Settings As String)
        List.Clear()
        If Settings = "" Then Exit Sub

        ' Splits on LF and trims CR, so the CRLF endings from AppendLine parse. Lines without
        ' exactly three fields, such as the trailing empty one, are skipped.
        Dim NewLine() As String = Settings.Split(Chr(10))
        For Each thisData As String In NewLine
            Dim pipeSplit() As String = thisData.TrimEnd(Chr(13)).TrimStart().Split("|"c)
            If (pipeSplit.Length = 3) Then
                ' A repeated key makes Dictionary.Add throw; the style text is converted to
                ' Integer by the constructor call.
                List.Add(pipeSplit(0), New DisplaySetting(pipeSplit(1), pipeSplit(2)))
            End If
        Next

    End Sub

End Class

''' <summary>
''' Display settings for a plugin
''' </summary>
Public Class DisplaySetting

    ''' <summary>
    ''' 0= Minimized
    ''' 1= Full
    ''' </summary>
    Public DisplayStyle As Integer

    ''' <summary>
    ''' XML of Group
    ''' </summary>
    Public GroupInfo As String

    Public Sub New(ByVal DisplayStyle As Integer, GroupInfo As String)
        Me.DisplayStyle = DisplayStyle
        Me.GroupInfo = GroupInfo
    End Sub

End Class
