''' <summary>
''' Holds one text-moderation result and renders it as an indented plain-text report. Each nested
''' class overrides ToString to write its own label lines with AppendLine, so every block ends in a
''' newline. The owning class then appends that block under a heading line, and indents grow with
''' nesting, from four spaces for terms and classification to thirteen for personal-data items.
''' ModeratorTextModel.ToString is the entry point: a set error replaces every other field in the
''' report. Otherwise it writes the texts and language, then the optional classification, terms and
''' personal data, then the status, in that fixed order.
''' </summary>
Public Class ModeratorTextModel


    Public Property OriginalText As String
    Public Property NormalizedText As String
    Public Property AutoCorrectedText As String
    ''' <summary>
    ''' Typed Object, so the report shows whatever its ToString returns, and String.Format prints an
    ''' empty value when it is Nothing.
    ''' </summary>
    Public Property Misrepresentation As Object
    Public Property Classification As ModeratorClassification

    Public Property Language As String
    Public Property Terms As List(Of ModeratorTerms)
    Public Property PII As ModeratorPII
    Public Property Status As ModeratorStatus

    ''' <summary>
    ''' Brackets let the reserved word Error serve as a property name; when this is not Nothing, its
    ''' block is the only one ToString writes.
    ''' </summary>
    Public Property [error] As ModeratorError

    Public Overrides Function ToString() As String

        Dim sbOutput As New Text.StringBuilder

        ' An error wins over everything: a result with both error and text fields set prints only
        ' the Error heading and the error's code and message.
        If ([error] Is Nothing) Then

            ' Nothing strings print as an empty value after the label, so these five lines appear
            ' in the success branch whatever the fields hold.
            sbOutput.AppendLine(String.Format("OriginalText       : {0}", OriginalText))
            sbOutput.AppendLine(String.Format("NormalizedText     : {0}", NormalizedText))
            sbOutput.AppendLine(String.Format("AutoCorrectedText  : {0}", AutoCorrectedText))
            sbOutput.AppendLine(String.Format("Misrepresentation  : {0}", Misrepresentation))
            sbOutput.AppendLine(String.Format("Language           : {0}", Language))

            If (Classification IsNot Nothing) Then
                sbOutput.AppendLine("Classification")
                ' Classification.ToString already ends in a newline, so AppendLine here adds a
                ' blank line after its block, unlike Terms and PII, which use Append.
                sbOutput.AppendLine(Classification.ToString)
            End If

            If (Terms IsNot Nothing) Then
                sbOutput.AppendLine("Terms")
                ' Blocks are appended back to back with no separator; an empty list leaves the
                ' Terms heading with nothing under it.
                For Each aTerm In Terms
                    sbOutput.Append(aTerm.ToString)
                Next
            End If

            If (PII IsNot Nothing) Then
                sbOutput.AppendLine("PII")
                sbOutput.Append(PII.ToString)
            End If

            sbOutput.AppendLine("Status")
            sbOutput.Append(Status.ToString)


        Else

            sbOutput.AppendLine("Error")
            sbOutput.Append([error].ToString)

        End If


        Return sbOutput.ToString

    End Function


End Class

''' <summary>
''' Error detail with lower-case property names, printed at a ten-space indent beneath the Error
''' heading.
''' </summary>
Public Class ModeratorError

    Public Property code As Integer
    Public Property message As String


    Public Overrides Function ToString() As String

        Dim sbOutput As New Text.StringBuilder

        sbOutput.AppendLine(String.Format("          code    : {0}", code))
        sbOutput.AppendLine(String.Format("          message : {0}", message))

        Return sbOutput.ToString

    End Function


End Class

Public Class ModeratorStatus

    Public Property Code As Integer
    Public Property Description As String
    ''' <summary>
    ''' Typed Object; its ToString result, or an empty value for Nothing, fills the Exception line.
    ''' </summary>
    Public Property [Exception] As Object


    Public Overrides Function ToString() As String

        Dim sbOutput As New Text.StringBuilder

        sbOutput.AppendLine(String.Format("      Code        : {0}", Code))
        sbOutput.AppendLine(String.Format("      Description : {0}", Description))
        sbOutput.AppendLine(String.Format("      Exception   : {0}", [Exception]))

        Return sbOutput.ToString

    End Function

End Class

''' <summary>
''' One flagged term with its positions and list number, printed at four spaces under the Terms
''' heading; consecutive terms follow with no blank line between them.
''' </summary>
Public Class ModeratorTerms

    Public Property Index As Integer
    Public Property OriginalIndex As Integer
    Public Property ListId As Integer
    Public Property Term As String

    Public Overrides Function ToString() As String

        Dim sbOutput As New Text.StringBuilder

        sbOutput.AppendLine(String.Format("    Code          : {0}", Index))
        sbOutput.AppendLine(String.Format("    OriginalIndex : {0}", OriginalIndex))
        sbOutput.AppendLine(String.Format("    ListId        : {0}", ListId))
        sbOutput.AppendLine(String.Format("    Term          : {0}", Term))

        Return sbOutput.ToString

    End Function


End Class

Public Class ModeratorCategory
	''' <summary>
	''' Formatted with the current culture, so a score of 0.5 prints as 0,5 where the comma is the
	''' decimal separator.
	''' </summary>
	Public Property Score As Decimal
	Public Overrides Function ToString() As String

		Dim sbOutput As New Text.StringBuilder

		sbOutput.AppendLine(String.Format("                  Score : {0}", Score))

		Return sbOutput.ToString

	End Function

End Class

Public Class ModeratorClassification

	Public Property ReviewRecommended As Boolean
	Public Property Category1 As ModeratorCategory
	Public Property Category2 As ModeratorCategory
	Public Property Category3 As ModeratorCategory

	Public Overrides Function ToString() As String

		Dim sbOutput As New Text.StringBuilder

		sbOutput.AppendLine(String.Format("    ReviewRecommended : {0}", ReviewRecommended))
		' The label line ends here, so the category's Score line lands on the next line rather
		' than after the colon.
		sbOutput.AppendLine("            Category1 : ")
		sbOutput.Append(Category1.ToString)
		sbOutput.AppendLine("            Category2 : ")
		sbOutput.Append(Category2.ToString)
		sbOutput.AppendLine("            Category3 : ")
		sbOutput.Append(Category3.ToString)

		Return sbOutput.ToString

	End Function

End Class

''' <summary>
''' Groups detected personal data by kind; each list holds zero or more items, and each item is
''' rendered on its own.
''' </summary>
Public Class ModeratorPII

    Public Property Email As List(Of ModeratorEmail)
    Public Property IPA As List(Of ModeratorIPA)
    Public Property Phone As List(Of ModeratorPhone)
    Public Property Address As List(Of ModeratorAddress)


    Public Overrides Function ToString() As String

        Dim sbOutput As New Text.StringBuilder

        ' Every item gets its own heading: two emails give Email and its four lines, then Email
        ' again and the second email's lines. The kinds print in the order Email, IPA, Phone,
        ' Address.
        For Each anEmail In Email
            sbOutput.AppendLine("    Email")
            sbOutput.Append(anEmail.ToString)
        Next

        For Each anIPA In IPA
            sbOutput.AppendLine("    IPA")
            sbOutput.Append(anIPA.ToString)
        Next

        For Each anPhone In Phone
            sbOutput.AppendLine("    Phone")
            sbOutput.Append(anPhone.ToString)
        Next

        For Each anAddress In Address
            sbOutput.AppendLine("    Address")
            sbOutput.Append(anAddress.ToString)
        Next

        Return sbOutput.ToString

    End Function


End Class

''' <summary>
''' One detected email item; like the other personal-data item classes, it prints at a
''' thirteen-space indent with one label per line.
''' </summary>
Public Class ModeratorEmail

    Public Property Detected As String
    Public Property SubType As String
    Public Property Text As String
    Public Property Index As Integer

    Public Overrides Function ToString() As String

        Dim sbOutput As New Text.StringBuilder

        sbOutput.AppendLine(String.Format("             Detected     : {0}", Detected))
        sbOutput.AppendLine(String.Format("             SubType      : {0}", SubType))
        sbOutput.AppendLine(String.Format("             Text         : {0}", Text))
        sbOutput.AppendLine(String.Format("             Index        : {0}", Index))

        Return sbOutput.ToString

    End Function

End Class

Public Class ModeratorIPA

    Public Property SubType As String
    Public Property Text As String
    Public Property Index As Integer

    Public Overrides Function ToString() As String

        Dim sbOutput As New Text.StringBuilder

        sbOutput.AppendLine(String.Format("             SubType      : {0}", SubType))
        sbOutput.AppendLine(String.Format("             Text         : {0}", Text))
        sbOutput.AppendLine(String.Format("             Index        : {0}", Index))

        Return sbOutput.ToString

    End Function

End Class

Public Class ModeratorPhone
    Public Property CountryCode As String
    Public Property Text As String
    Public Property Index As Integer

    Public Overrides Function ToString() As String

        Dim sbOutput As New Text.StringBuilder

        sbOutput.AppendLine(String.Format("             CountryCode  : {0}", CountryCode))
        sbOutput.AppendLine(String.Format("             Text         : {0}", Text))
        sbOutput.AppendLine(String.Format("             Index        : {0}", Index))

        Return sbOutput.ToString

    End Function

End Class

Public Class ModeratorAddress
    Public Property Text As String
    Public Property Index As Integer


    Public Overrides Function ToString() As String

        Dim sbOutput As New Text.StringBuilder

        sbOutput.AppendLine(String.Format("             Text         : {0}", Text))
        sbOutput.AppendLine(String.Format("             Index        : {0}", Index))

        Return sbOutput.ToString

    End Function
End Class
