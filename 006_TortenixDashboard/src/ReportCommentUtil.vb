''' <summary>
''' Turns a report comment as TortenixReportComment writes it into the text for one pupil: the
''' placeholders its ribbon inserts ({He/She}, {His/Her}, {Him/Her}, {His/Hers}, each capitalised
''' at the start of a sentence and lower case elsewhere, and {Name}, {Name's}) become the pupil's
''' pronouns and name.
''' </summary>
Public Class ReportCommentUtil

    ''' <summary>
    ''' Gender "F" gives the female pronouns; any other the male ones.
    ''' </summary>
    Public Shared Function GenerateComment(ByVal Name As String, ByVal Gender As String, ByVal Comment As String) As String
        If Comment Is Nothing Then Return ""
        Dim Female As Boolean = String.Equals(Gender, "F", StringComparison.OrdinalIgnoreCase)
        Dim Pronouns As New Dictionary(Of String, String) From {
            {"He/She", If(Female, "She", "He")},
            {"His/Her", If(Female, "Her", "His")},
            {"Him/Her", If(Female, "Her", "Him")},
            {"His/Hers", If(Female, "Hers", "His")}}

        Dim Result As String = Comment
        For Each Pronoun In Pronouns
            Result = Result.Replace("{" & Pronoun.Key & "}", Pronoun.Value)
            Result = Result.Replace("{" & Pronoun.Key.ToLower() & "}", Pronoun.Value.ToLower())
        Next
        Result = Result.Replace("{Name's}", Name & "'s")
        Result = Result.Replace("{Name}", Name)
        Return Result
    End Function

End Class
