''' <summary>
''' Line supporting the Debtor Details
''' </summary>
''' <remarks></remarks>
Friend Class DebtorDetailsLineDratevo
    Inherits LineBaseDratevo

#Region " Constructor "
    Friend Sub New(isNewCustomer As Boolean)
        MyBase.New(isNewCustomer)

        ' Only ContactName gets a default, so BuildCustomerName falls back to the name parts
        ' unless a caller sets it. The other string properties are trimmed in WriteLine and must
        ' be set first.
        ContactName = String.Empty
    End Sub

#End Region

#Region " Write Line "
    Public Sub WriteLine(ByVal streamWriter As System.IO.StreamWriter, ByVal delimiter As String)
        Dim line As New OutputFileLine(delimiter)

        ' Built once and used both in the bill-to site column and, for new customers, in the
        ' trailing column. For example, account A12 with postcode AB1 2CD gives A12/AB12CD, and an
        ' existing customer whose account is already A12/AB12CD keeps it as it is.
        Dim addressRef As String = BuildAddressRef(AccountNo, PostCode)

        With line
            ' Only the text before the first slash is kept, so A12/AB12CD is written as MusSvcA12.
            .Add(String.Format("{0}{1}", PrefixMusSvc, ExtractAccountNo(AccountNo)), 240)
            .Add("ORGANISATION", 12)
            .Add(BuildCustomerName(), 360)
            .Add(String.Empty, 30)
            .Add(String.Empty, 60)
            .Add(String.Empty, 60)
            .Add(String.Empty, 60)
            .Add(String.Empty, 30)
            .Add(String.Empty, 240) ' department
            .Add(BuildCustomerProfileClass(), 30)

            .Add(String.Format("{0}{1}", PrefixMusSvc, addressRef), 240)
            .Add("BILL_TO", 30)
            .Add(String.Empty, 40)
            .Add(AddressLine1.Trim, 240)
            .Add(AddressLine2.Trim, 240)
            .Add(String.Empty, 240) ' AddressLine3
            .Add(TownCity.Trim, 60)
            .Add(County.Trim, 60)
            .Add(PostCode.Trim, 60)
            ' A blank or whitespace-only country is written as United Kingdom.
            .Add(If(String.IsNullOrEmpty(Country.Trim), "United Kingdom", Country.Trim), 60)
            .Add("Dratevo County Council", 240)
            .Add("INDIVIDUAL", 30)
            .Add(BuildCustomerUpdateFlag, 1)

            .AddBlankColumns(23)

            ' Only new customers fill this column, with the site reference plus /C, for example
            ' MusSvcA12/AB12CD/C.
            .Add(If(IsNewCustomer, String.Format("{0}{1}/C", PrefixMusSvc, addressRef), String.Empty), 240)

            .AddBlankColumns(12)
            .Add("12167", 150)
        End With

        ' Write the line
        streamWriter.WriteLine(line.GetLine)
    End Sub


#End Region

#Region " Properties "

#Region " Account "

    Friend Property AccountNo As String
#End Region

#Region " Debtor "
    Friend Property DebtorTitle As String
    Friend Property DebtorFirstname As String
    Friend Property DebtorMiddleName As String
    Friend Property DebtorLastname As String
#End Region

#Region " Address "
    Friend Property AddressLine1 As String
    Friend Property AddressLine2 As String
    Friend Property TownCity As String
    Friend Property County As String
    Friend Property PostCode As String
    Friend Property Country As String
#End Region

#Region " Contact Name "
    Friend Property ContactName As String
#End Region

#End Region

#Region " Helper Methods "

    ''' <summary>
    ''' Each non-blank part is put in front of the result, working backwards from the last name. So
    ''' Dr, Ann, an empty middle name and Lee give Dr Ann Lee, with no doubled space.
    ''' </summary>
    Private Function BuildCustomerName() As String
        ' Do we have a contact name to use
        If Not String.IsNullOrEmpty(ContactName) Then
            ' We have a contact name to use, then use this 
            Return ContactName
        Else
            ' No contact, so create the name from the name parts
            Dim customerName As String = DebtorLastname.Trim

            If Not String.IsNullOrEmpty(DebtorMiddleName.Trim) Then customerName = String.Format("{0} {1}", DebtorMiddleName.Trim, customerName)
            If Not String.IsNullOrEmpty(DebtorFirstname.Trim) Then customerName = String.Format("{0} {1}", DebtorFirstname.Trim, customerName)
            If Not String.IsNullOrEmpty(DebtorTitle.Trim) Then customerName = String.Format("{0} {1}", DebtorTitle.Trim, customerName)

            Return customerName

        End If

    End Function

    Private Function BuildCustomerProfileClass() As String
        ' DebtorLastname must have at least one character. Its first character is taken untrimmed,
        ' e.g. "Lee" gives "Dratevo Standard L".
        Return String.Format("Dratevo Standard {0}", DebtorLastname.Substring(0, 1))
    End Function

    Private Function BuildCustomerUpdateFlag() As String
        Return If(IsNewCustomer, "I", "U")
    End Function

#End Region

End Class
