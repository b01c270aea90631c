''' <summary>
''' Writes one delimited debtor record to a stream. Callers fill the properties, and the four name
''' setters pass straight into a PersonNameFixedWidth. WriteLine then adds every column to an
''' OutputFileLine in a fixed order, trimming the values and quoting most of them. Unused columns
''' become empty fields, and the result is written as one line. Text longer than a column's width is
''' cut by OutputFileLine, never padded.
''' </summary>
Friend Class DebtorDetailsLineSolvifen

    Friend Sub New()
        ' ContactName starts empty, so its Trim in WriteLine works even when it is never set. The
        ' other string properties have no default, so each must be set before WriteLine, or Trim
        ' throws on Nothing.
        ContactName = String.Empty
    End Sub

    Private mPersonName As New PersonNameFixedWidth

    Public Sub WriteLine(streamWriter As IO.StreamWriter, delimiter As String)
        Dim line As New OutputFileLine(delimiter)
        With line
            .Add(AccountNo.Trim, 9)
            ' The name is built to fit 40 characters before the column cut. A long name therefore
            ' loses its title or becomes initials, rather than having the surname cut.
            .AddWrapSpeechMarks(mPersonName.GetPersonName(40), 40)
            .AddWrapSpeechMarks(AddressLine1.Trim, 40)
            .AddWrapSpeechMarks(AddressLine2.Trim, 40)
            .Add(String.Empty, 40)
            .Add(String.Empty, 40)
            .AddWrapSpeechMarks(TownCity.Trim, 40)
            .AddWrapSpeechMarks(County.Trim, 40)
            .AddWrapSpeechMarks(PostCode.Trim, 10)
            .AddWrapSpeechMarks(ContactName.Trim, 35)
            .AddWrapSpeechMarks(TelephoneNo.Trim, 20)
            .AddWrapSpeechMarks(MobileNo.Trim, 20)
            .AddWrapSpeechMarks(EmailAddress.Trim, 50)
            .Add(String.Empty, 15) 'UDP01
            ' Archived True writes "F", otherwise "N".
            .AddWrapSpeechMarks(If(Archived, "F", "N"), 1) 'Payment Ind
            .Add(String.Empty, 5) 'Sales Tax Type
            .Add(String.Empty, 5) 'Sales Tax No
            .Add(String.Empty, 5) 'Tax Zone
            .Add(String.Empty, 40) 'Care Of
            .Add(String.Empty, 40) 'Single Line Address
            .Add(String.Empty, 10) 'Display In Contacts
            .Add(String.Empty, 6) 'Country Code
            .Add(String.Empty, 8) 'Deleted
        End With
        streamWriter.WriteLine(line.GetLine)
    End Sub

    Friend Property AccountNo As String

    Friend WriteOnly Property DebtorTitle As String
        Set(value As String)
            mPersonName.Title = value
        End Set
    End Property

    Friend WriteOnly Property DebtorFirstname As String
        Set(value As String)
            mPersonName.FirstName = value
        End Set
    End Property

    Friend WriteOnly Property DebtorMiddleName As String
        Set(value As String)
            mPersonName.MiddleName = value
        End Set
    End Property

    Friend WriteOnly Property DebtorLastname As String
        Set(value As String)
            mPersonName.LastName = value
        End Set
    End Property

    Friend Property AddressLine1 As String
    Friend Property AddressLine2 As String
    Friend Property TownCity As String
    Friend Property County As String
    Friend Property PostCode As String
    Friend Property TelephoneNo As String
    Friend Property MobileNo As String
    Friend Property EmailAddress As String
    Friend Property ContactName As String
    Friend Property Archived As Boolean

    Private Function TextFormatToWidth(value As String, width As Integer) As String
        If value.Length > width Then
            Return value.Substring(0, width)
        Else
            Return value
        End If
    End Function

End Class
