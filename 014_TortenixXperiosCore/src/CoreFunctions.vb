' Shared, stateless helpers for password generation, name and label formatting, payment-provider
' checks, XML-to-text display, academic-year dates, SQLite value conversion and input validation.
' The functions stand alone apart from a few chains. GeneratePassword draws from GetInt32,
' GetAbbreviation uses the two letter-finding helpers, and AcademicYearEnds builds on
' AcademicYearStarts. SetSQLiteNullable and ReadSQLiteNullable are the write and read sides of the
' same conversions.
Imports System.Security.Cryptography
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Xml.Linq

Public Class CoreFunctions

  ''' <summary>
  ''' Appends uppercase, lowercase, digit and symbol in a fixed cycle, then cuts to length: a length
  ''' of 10 runs three rounds for 12 characters and keeps the first 10, and a length of 3 gets no
  ''' symbol.
  ''' </summary>
  Shared Function GeneratePassword(Optional PasswordLength As Integer = 8) As String
    'Define character ranges to choose from
    Dim Uppers As String = "ABCDEFGHJKLMNPRSTWXYZ"  'no Qs, no Is, no Os
    Dim Lowers As String = "abcdefghjkmnprstwxyz"  'no ls, no os
    Dim Numbers As String = "23456789"   'no 0s, no 1s
    Dim Symbols As String = "!@#$%&*"   'just a random selection of symbols
    Dim Password As New StringBuilder
    ' Because \ truncates toward zero, a length of 0 still runs one round, and Substring then
    ' returns an empty string.
    For i As Integer = 0 To (PasswordLength - 1) \ 4
      Password.Append(Uppers(GetInt32(Uppers.Length)))
      Password.Append(Lowers(GetInt32(Lowers.Length)))
      Password.Append(Numbers(GetInt32(Numbers.Length)))
      Password.Append(Symbols(GetInt32(Symbols.Length)))
    Next
    Return Password.ToString.Substring(0, PasswordLength)
  End Function

  ' RandomNumberGenerator.GetInt32 is not in .NET Framework 4.8: a draw from the same generator.
  Private Shared Function GetInt32(ToExclusive As Integer) As Integer
    ' Reduces four random bytes modulo ToExclusive, giving 0 to ToExclusive - 1, so ToExclusive
    ' must be at least 1.
    Dim Bytes(3) As Byte
    Using Generator As RandomNumberGenerator = RandomNumberGenerator.Create()
      Generator.GetBytes(Bytes)
    End Using
    Return CInt(BitConverter.ToUInt32(Bytes, 0) Mod CUInt(ToExclusive))
  End Function

  Public Shared Function SupportsScheduledPayments(PaymentProvider As DataEnums.PaymentProviderEnum) As Boolean
    Select Case PaymentProvider
      Case DataEnums.PaymentProviderEnum.ZendevioPay, DataEnums.PaymentProviderEnum.TortenixPay, DataEnums.PaymentProviderEnum.SagePay, DataEnums.PaymentProviderEnum.Pay360, DataEnums.PaymentProviderEnum.StripeCard, DataEnums.PaymentProviderEnum.WorldPay, DataEnums.PaymentProviderEnum.GovPay
        Return True
      Case Else
        Return False
    End Select
  End Function

  ''' <summary>
  ''' Accepts the same providers as SupportsScheduledPayments minus the last one in that list.
  ''' </summary>
  Public Shared Function SupportsAutomatedScheduledPayments(PaymentProvider As DataEnums.PaymentProviderEnum) As Boolean
    Select Case PaymentProvider
      Case DataEnums.PaymentProviderEnum.ZendevioPay, DataEnums.PaymentProviderEnum.TortenixPay, DataEnums.PaymentProviderEnum.SagePay, DataEnums.PaymentProviderEnum.Pay360, DataEnums.PaymentProviderEnum.StripeCard, DataEnums.PaymentProviderEnum.WorldPay
        Return True
      Case Else
        Return False
    End Select
  End Function


  ''' <summary>
  ''' Lowercasing first matters because ToTitleCase leaves all-uppercase words as they are, and the
  ''' first-word pass must follow the particle pass: "VAN DER BERG" goes to "Van Der Berg", then
  ''' "van der Berg", then "Van der Berg".
  ''' </summary>
  Public Shared Function ProperCaseName(value As String) As String
    If String.IsNullOrWhiteSpace(value) Then
      Return value
    End If

    ' Convert to Title Case.
    Dim properCased As String = Globalization.CultureInfo.CurrentCulture.TextInfo.ToTitleCase(value.ToLower())

    ' Fix for apostrophes, e.g. "O'neill" --> "O'Neill".
    properCased = Regex.Replace(properCased, "(['’])([a-z])",
                                Function(m) m.Groups(1).Value & m.Groups(2).Value.ToUpper())

    ' Fix for Mac & Mc names, e.g. "Macdonald" --> "MacDonald" & "Mccartney" --> "McCartney".
    properCased = Regex.Replace(properCased, "\b(Mc|Mac)([a-z])([a-z]+)",
                                Function(m) m.Groups(1).Value & m.Groups(2).Value.ToUpper() & m.Groups(3).Value)

    ' Fix for name particles, e.g. "van", "von", "der", "de", "da", "di", "du", "le", "la".
    Dim nameParticles() As String = {"van", "von", "der", "den", "de", "da", "di", "du", "le", "la"}
    ' Under IgnoreCase, any whole-word particle becomes lowercase whatever its case, including a
    ' middle word such as a given name "La".
    For Each particle As String In nameParticles
      ' Match the particle at a word boundary, case-insensitively
      Dim pattern As String = "\b" & Char.ToUpper(particle(0)) & particle.Substring(1) & "\b"
      properCased = Regex.Replace(properCased, pattern, particle, RegexOptions.IgnoreCase)
    Next

    ' Make sure the first word is capitalised.
    properCased = Regex.Replace(properCased, "^\w+", Function(m) Globalization.CultureInfo.CurrentCulture.TextInfo.ToTitleCase(m.Value))

    ' Capitalize letters following hyphens for hyphenated last names.
    properCased = Regex.Replace(properCased, "([A-Za-z])\-([a-z])",
                                Function(m) m.Groups(1).Value & "-" & m.Groups(2).Value.ToUpper())

    ' The hyphen pass runs after the particle pass, so a particle after a hyphen ends up
    ' capitalised: "smith-de" gives "Smith-De".
    Return properCased
  End Function

  ''' <summary>
  ''' Works out the 'label' from the Description of the field
  ''' </summary>
  ''' <param name="FieldDsc">Description of the Field</param>
  ''' <returns></returns>
  Public Shared Function GetLabel(FieldDsc As String) As String
    If FieldDsc.IndexOf(" ") >= 0 Then Return FieldDsc

    Dim Result As String = ""
    Dim i As Integer = 0

    Dim LastChar As String = ""
    ' A space goes before any character equal to its uppercase form (a capital, digit or
    ' underscore) when it follows a lowercase letter, and underscores are dropped: "orderDate"
    ' gives "order Date", "first_name" gives "first name", and "IDNumber" stays whole.
    For Each ch As String In FieldDsc.ToArray
      If i > 0 AndAlso ch = ch.ToUpper AndAlso LastChar <> LastChar.ToUpper Then
        Result &= " "
      End If
      If ch <> "_" Then
        Result &= ch
      End If
      i = i + 1
      LastChar = ch
    Next

    ' Cuts four characters, so the space inserted before "Dsc" goes too: "CustomerDsc" gives
    ' "Customer".
    If Result.ToLower.EndsWith("dsc") Then Result = Result.Substring(0, Result.Length - 4)

    Return Result
  End Function

  Public Shared Function Plural(ByVal Name As String) As String
    ' A lowercase "y" after a consonant, or on its own, becomes "ies" ("Category" gives
    ' "Categories", "Day" gives "Days"), and every other word just gets "s".
    If Name.EndsWith("y") AndAlso (Name.Length < 2 OrElse "aeiouAEIOU".IndexOf(Name(Name.Length - 2)) < 0) Then
      Return Name.Substring(0, Name.Length - 1) & "ies"

    Else
      Return Name & "s"

    End If

  End Function


  ''' <summary>
  ''' Gets the abreviation for a name
  ''' </summary>
  ''' <param name="Description">Field Name</param>
  ''' <returns></returns>
  ''' <remarks>There are pluses in the name as they have two words.</remarks>
  Public Shared Function GetAbbreviation(ByVal Description As String) As String
    Dim r As String

    If Description = "+" Then Return Description

    ' Only the first space splits, so "Order Due Date" gives "OD". A single word gives a capital
    ' plus the next letter lowercased, so "Customer" gives "Cu".
    Dim P As Integer = Description.IndexOf(" ")
    If P >= 0 Then
      ' Two Words
      r = GetFirstAbbrvChar(Description) & GetFirstAbbrvChar(Description.Substring(P))

    Else
      ' One word
      r = GetFirstDoubleAbbrvChar(Description)

    End If

    Return r
  End Function

  ''' <summary>
  ''' Returns the first character in A to Z after uppercasing, or "" if there is none, so accented
  ''' and non-Latin letters are skipped.
  ''' </summary>
  Private Shared Function GetFirstAbbrvChar(ByVal Dsc As String) As String
    Dim Result As String = ""

    For Each ch As Char In Dsc.ToUpper.ToCharArray
      Dim s As String = CStr(ch)
      If s >= "A" AndAlso s <= "Z" Then
        Result = CStr(ch)
        Exit For
      End If
    Next

    Return Result
  End Function

  ''' <summary>
  ''' Leading non-letters are skipped: "1st" gives "St", and a word with one letter returns just
  ''' that letter.
  ''' </summary>
  Private Shared Function GetFirstDoubleAbbrvChar(ByVal Dsc As String) As String
    Dim Result As String = ""

    If Dsc <> "" Then
      For s As Integer = 0 To Dsc.Length - 1
        Dim ch As Char() = Dsc.ToUpper.ToCharArray(s, 1)
        Dim ch2 As Char() = ch

        If New String(ch2) >= "A" AndAlso New String(ch2) <= "Z" Then
          Result = New String(ch) & CoreFunctions.GetFirstAbbrvChar(Dsc.Substring(s + 1)).ToLower
          Exit For
        End If
      Next
    End If
    Return Result
  End Function

  ''' <summary>
  ''' VB compares Nothing as equal to "", so empty or Nothing names are skipped: ("Dr", "", "Lee")
  ''' gives "Dr Lee".
  ''' </summary>
  Public Shared Function CombineNames(Title As String, FirstName As String, LastName As String) As String
    Dim Result As String = Title

    If FirstName <> "" Then
      If Result <> "" Then Result &= " "

      Result &= FirstName
    End If

    If LastName <> "" Then
      If Result <> "" Then Result &= " "

      Result &= LastName
    End If

    Return Result
  End Function

  Public Shared Function FormatXMLContent(XML As String) As String
    Dim r As String = ""

    ' Each child of the root becomes "label : value", built from its label and value elements,
    ' with blank lines between children. Other elements are ignored, a missing one leaves its side
    ' empty, and a repeated one keeps the last.
    If (XML Is Nothing OrElse XML Is DBNull.Value) Then
      r = ""
    Else
      If XML <> "" Then
        Dim body As String = ""

        Dim xml_ As XElement = XElement.Parse(XML)
        ' Every child node is converted to XElement, so a text or comment node among them throws.
        ' Parse drops insignificant whitespace, so indented XML is fine.
        Dim xml_2 As XElement = xml_.FirstNode

        While xml_2 IsNot Nothing
          Dim Fld_1 As XElement = xml_2.FirstNode
          Dim Label As String = ""
          Dim FieldValue As String = ""

          While Fld_1 IsNot Nothing
            With Fld_1
              Select Case .Name.LocalName
                Case "label"
                  Label = .Value

                Case "value"
                  FieldValue = .Value

              End Select
            End With
            Fld_1 = Fld_1.NextNode
          End While

          If body <> "" Then body &= vbNewLine & vbNewLine
          body &= Label & " : " & FieldValue

          xml_2 = xml_2.NextNode
        End While
        r = body
      End If
    End If

    Return r
  End Function

  ''' <summary>
  ''' Keeps only the first byte of the integer, which is the low byte on little-endian machines:
  ''' Chr(65) and Chr(321) both give "A", and bytes above 127 decode to "?".
  ''' </summary>
  Public Shared Function Chr(Character As Integer) As String
    Dim b As Byte() = BitConverter.GetBytes(Character)
    Return System.Text.ASCIIEncoding.ASCII.GetString(b, 0, 1)
  End Function


  ''' <summary>
  ''' Uses the current culture and TryParse's default style, so "1,234.5" passes under an English
  ''' culture but "1e5" does not.
  ''' </summary>
  Public Shared Function IsNumeric(Str As String) As Boolean
    Dim x As Decimal = 0
    Return Decimal.TryParse(Str, x)
  End Function

  Public Shared Function AcademicYearStarts(YearNo As Integer, StartAcademicYearMonth As Integer) As Date
    Return New Date(YearNo, StartAcademicYearMonth, 1)
  End Function

  ''' <summary>
  ''' With start month 9, year N runs from 1 September of N to 31 August of N+1.
  ''' </summary>
  Public Shared Function AcademicYearEnds(YearNo As Integer, StartAcademicYearMonth As Integer) As Date
    Return AcademicYearStarts(YearNo + 1, StartAcademicYearMonth).AddDays(-1)
  End Function

  ''' <summary>
  '''  returns the academic year from this date based on the start academic year month
  ''' </summary>
  ''' <param name="Date"></param>
  ''' <param name="StartAcademicYearMonth"></param>
  ''' <returns></returns>
  Public Shared Function AcademicYearNo([Date] As Date, StartAcademicYearMonth As Integer) As Integer
    Dim YearNo As Integer = [Date].Year

    ' With start month 9, March of N gives N-1 and September of N gives N.
    If StartAcademicYearMonth > [Date].Month Then
      YearNo -= 1
    End If

    Return YearNo
  End Function

  ''' <summary>
  ''' 135 gives "2hrs 15 mins" and 60 gives "1hrs". Zero or negative input gives "" because each
  ''' part shows only when positive.
  ''' </summary>
  Public Shared Function MinutesAsHoursAndMinutes(Minutes As Integer) As String
    Dim Hours As Integer = Minutes \ 60
    Dim Mins As Integer = Minutes - (Hours * 60)
    Dim str As String = ""

    If Hours > 0 Then str = Hours & "hrs"

    If Mins > 0 Then
      If str <> "" Then
        str &= " "
      End If

      str &= Mins & " mins"
    End If
    Return str
  End Function


  ''' <summary>
  ''' Pairs each distinct value of T with GetEnumDescription's text, in Enum.GetValues order.
  ''' </summary>
  Public Shared Function GetEnumList(Of T)() As List(Of KeyValuePair(Of T, String))
    Dim EnumList As New List(Of KeyValuePair(Of T, String))
    ' An alias shares its member's value and is listed once.
    Dim VT = [Enum].GetValues(GetType(T)).Cast(Of Object)().Distinct()

    For Each item As Object In VT
      Dim Val As String = EnumExtensions.GetEnumDescription(item)
      EnumList.Add(New KeyValuePair(Of T, String)(item, Val))
    Next

    Return EnumList
  End Function


  ''' <summary>
  ''' Type names match case-insensitively. Nothing becomes DBNull, GUIDs become text, and dates
  ''' become minute-precision text, so seconds are dropped.
  ''' </summary>
  Public Shared Function SetSQLiteNullable(value As Object, VBDataType As String) As Object
    If value Is Nothing Then
      Return DBNull.Value
    End If

    Select Case VBDataType.ToLower
      Case "guid"
        Return value.ToString

      Case "date", "datetime"
        ' The format applies only to formattable values, so a date already held as a string passes
        ' through unchanged, and ":" is the current culture's time separator.
        Return $"{value:yyyy-MM-dd HH:mm}"
      Case Else
        Return value
    End Select
  End Function

  ''' <summary>
  ''' Any exception, such as an unparsable GUID or a failed CType, returns Nothing, and "date" is
  ''' not special-cased here as it is on writing.
  ''' </summary>
  Public Shared Function ReadSQLiteNullable(Of T)(value As Object, VBDataType As String) As Object
    Try
      If value Is DBNull.Value Then
        ' DBNull becomes the zero value for String, Integer, Single, Decimal and Boolean, and
        ' Nothing for any other type.
        If GetType(T) Is GetType(String) Then
          Return ""
        ElseIf GetType(T) Is GetType(Integer) Then
          Return 0
        ElseIf GetType(T) Is GetType(Single) Then
          Return 0.0F
        ElseIf GetType(T) Is GetType(Decimal) Then
          Return 0D
        ElseIf GetType(T) Is GetType(Boolean) Then
          Return False
        Else
          Return Nothing
        End If

      Else
        Select Case VBDataType.ToLower
          Case "guid"
            Dim r As Guid = Guid.Parse(value)
            ' Guid.Empty reads back as Nothing.
            If r = Guid.Empty Then
              Return Nothing
            Else
              Return r
            End If
          Case "datetime"
            If CStr(value) = "" Then
              Return Nothing
            Else
              Return CType(value, T)
            End If
          Case Else
            Return CType(value, T)
        End Select
      End If

    Catch ex As Exception
      Return Nothing
    End Try
  End Function


  Shared Function ValidEmail(EmailAddress As String) As Boolean
    Dim pattern As String = "^([0-9a-zA-Z]([-\.\w\']*[0-9a-zA-Z-_])*@([0-9a-zA-Z][-\w]*[0-9a-zA-Z]\.)+[a-zA-Z]{2,9})$"
    Return System.Text.RegularExpressions.Regex.IsMatch(EmailAddress, pattern)
  End Function

  Shared Function ValidURL(URL As String) As Boolean
    Return Uri.IsWellFormedUriString(URL, UriKind.RelativeOrAbsolute)
  End Function

  Shared Function ValidPostCode(PostCode As String, Optional CountryCode As String = "GB") As Boolean
    ' The country code is matched exactly, so "ie" uses the GB pattern. That pattern is
    ' case-sensitive and needs one space, so "AB1 2DE" passes but "AB12DE" fails.
    Select Case CountryCode
      Case "IE"
        Dim pattern As String = "(?:^[AC-FHKNPRTV-Y][0-9]{2}|D6W)[ -]?[0-9AC-FHKNPRTV-Y]{4}$"
        Return System.Text.RegularExpressions.Regex.IsMatch(PostCode, pattern)

      Case Else
        Dim pattern As String = "^((GIR 0AA)|((([A-Z-[QVX]][0-9][0-9]?)|(([A-Z-[QVX]][A-Z-[IJZ]][0-9][0-9]?)|(([A-Z-[QVX]][0-9][A-HJKPSTUW])|([A-Z-[QVX]][A-Z-[IJZ]][0-9][ABEHMNPRVWXY])))) [0-9][A-Z-[CIKMOV]]{2}))$"
        Return System.Text.RegularExpressions.Regex.IsMatch(PostCode, pattern)

    End Select
  End Function

  Shared Function ValidTelNumber(Number As String) As Boolean
    ' Empty or Nothing counts as valid. Otherwise the number may be up to 20 characters, with a
    ' leading "+", space or digit, then only digits or spaces.
    If Number <> "" Then
      If Number.Length > 20 Then Return False
      If Number(0) <> "+" AndAlso Number(0) <> " " AndAlso Not Char.IsNumber(Number(0)) Then Return False

      If Number.Length > 1 Then
        For n As Integer = 1 To Number.Length - 1
          If Number(n) <> " " AndAlso Not Char.IsNumber(Number(n)) Then Return False
        Next
      End If
    End If
    Return True
  End Function

  Shared Function ValidDay(Day As String) As Boolean
    Select Case Day.ToLower
      Case "sun", "mon", "tue", "wed", "thu", "fri", "sat"
        Return True

      Case "sunday", "monday", "tuesday", "wednesday", "thursday", "friday", "saturday"
        Return True

      Case Else
        Return False

    End Select
  End Function

  Shared Function MustBeValue(Of T)(Value As T, ValidList As List(Of T)) As Boolean
    Return ValidList.Contains(Value)
  End Function


  ''' <summary>
  ''' Puts FromDateTime's hour and minute on ToDate's date, shifting an hour when exactly one of the
  ''' two is in local daylight saving time (ToDate's time of day counts too): 10:30 in winter moved
  ''' onto a summer date gives 11:30.
  ''' </summary>
  Public Shared Function CalculateLocalDateTime(FromDateTime As Date, ToDate As Date) As Date
    Dim Add_ As Integer = 0
    If FromDateTime.IsDaylightSavingTime Then
      If Not ToDate.IsDaylightSavingTime Then
        Add_ = -1
      End If
    Else
      If ToDate.IsDaylightSavingTime Then
        Add_ = 1
      End If
    End If

    Dim r As Date = ToDate.Date
    ' Adding hours lets 23:xx shifted by +1 roll into the next day.
    r = r.AddHours(FromDateTime.Hour + Add_)
    Return r.AddMinutes(FromDateTime.Minute)
  End Function

End Class
