Public Class CoreFunctions
  ''' <summary>
  ''' Return randomly generated password of the given length
  ''' </summary>
  ''' <param name="PasswordLength"></param>
  ''' <returns>string</returns>
  ''' <remarks></remarks>
  ''' <summary>
  ''' Typed form of IIf: returns TruePart when Condition holds, else FalsePart. Both parts are
  ''' evaluated before the call.
  ''' </summary>
  Public Shared Function IIf(Of T)(Condition As Boolean, TruePart As T, FalsePart As T) As T
    If Condition Then Return TruePart
    Return FalsePart
  End Function

  Public Shared Function GeneratePassword(Optional PasswordLength As Integer = 8) As String
    Dim builder As New System.Text.StringBuilder()
    Dim uppercase As String = "ABCDEFGHJKLMNPRSTWXYZ"
    Dim lowercase As String = "abcdefghjkmnprstwxyz"
    Dim digits As String = "23456789"
    Dim punctuations As String = "!@#$%&*"
    For i = 0 To (PasswordLength - 1) \ 4
      builder.Append(uppercase(GetInt32(uppercase.Length)))
      builder.Append(lowercase(GetInt32(lowercase.Length)))
      builder.Append(digits(GetInt32(digits.Length)))
      builder.Append(punctuations(GetInt32(punctuations.Length)))
    Next
    Return builder.ToString().Substring(0, PasswordLength)
  End Function

  ' RandomNumberGenerator.GetInt32 is not in .NET Framework 4.8: a draw from the same generator.
  Private Shared Function GetInt32(ToExclusive As Integer) As Integer
    Dim Bytes(3) As Byte
    Using Generator As System.Security.Cryptography.RandomNumberGenerator = System.Security.Cryptography.RandomNumberGenerator.Create()
      Generator.GetBytes(Bytes)
    End Using
    Return CInt(BitConverter.ToUInt32(Bytes, 0) Mod CUInt(ToExclusive))
  End Function

  ''' <summary>
  ''' Return Proper Name from Database Name by Separating words that start with a Capital Letter
  ''' </summary>
  ''' <param name="FieldDsc"></param>
  ''' <returns>string</returns>
  ''' <remarks></remarks>
  Public Shared Function GetLabel(ByVal FieldDsc As String) As String

    If FieldDsc.IndexOf(" ") >= 0 Then
      Return FieldDsc
    End If

    Dim NewLabel As String = ""
    Dim x As Integer = 0
    Dim LastChar As String = ""
    For Each c As Char In FieldDsc.ToArray
      Dim s As String = c
      If x > 0 AndAlso s = s.ToUpper AndAlso LastChar <> LastChar.ToUpper Then
        NewLabel = NewLabel & " "
      End If
      If s <> "_" Then
        NewLabel = NewLabel & s
      End If
      x = x + 1
      LastChar = s
    Next
    If NewLabel.ToLower.EndsWith("dsc") Then
      NewLabel = NewLabel.Substring(0, NewLabel.Length - 4)
    End If

    Return NewLabel
  End Function

  ''' <summary>
  ''' Return Plural of String provided
  ''' </summary>
  ''' <param name="Name"></param>
  ''' <returns></returns>
  Public Shared Function Plural(ByVal Name As String)
    If Name.EndsWith("y") AndAlso (Name.Length < 2 OrElse "aeiouAEIOU".IndexOf(Name(Name.Length - 2)) < 0) Then
      Return Name.Substring(0, Name.Length - 1) & "ies"
    Else
      Return Name & "s"
    End If
  End Function

  ''' <summary>
  ''' Return Abbreviation from Description string
  ''' </summary>
  ''' <param name="Description"></param>
  ''' <returns></returns>
  Public Shared Function GetAbbreviation(ByVal Description As String) As String
    Dim NextSpace As Integer

    If Description = "+" Then
      Return Description
    End If

    NextSpace = Description.IndexOf(" ")
    If NextSpace >= 0 Then
      GetAbbreviation = GetFirstAbbrvChar(Description) &
                        GetFirstAbbrvChar(Description.Substring(NextSpace))
    Else
      GetAbbreviation = GetFirstDoubleAbbrvChar(Description)
    End If
  End Function

  Private Shared Function GetFirstAbbrvChar(ByVal Dsc As String) As String
    Dim c As Char

    GetFirstAbbrvChar = ""
    For Each c In Dsc.ToUpper.ToCharArray
      Select Case CStr(c)
        Case "A" To "Z"
          GetFirstAbbrvChar = CStr(c)
          Exit Function
        Case Else
      End Select
    Next
  End Function

  Private Shared Function GetFirstDoubleAbbrvChar(ByVal Dsc As String) As String
    Dim i As Integer

    GetFirstDoubleAbbrvChar = ""
    If Dsc = "" Then
      Exit Function
    End If
    For i = 0 To Dsc.Length - 1
      Select Case New String(Dsc.ToUpper.ToCharArray(i, 1))
        Case "A" To "Z"
          GetFirstDoubleAbbrvChar = New String(Dsc.ToUpper.ToCharArray(i, 1)) &
                                    GetFirstAbbrvChar(Dsc.Substring(i + 1)).ToLower
          Exit For
        Case Else
      End Select
    Next
  End Function

#Region "Name Formatting Functions"
  ''' <summary>
  ''' Returns name in "Title Firstname Lastname" format
  ''' </summary>
  ''' <param name="Title"></param>
  ''' <param name="FirstName"></param>
  ''' <param name="LastName"></param>
  ''' <returns></returns>
  Public Shared Function CombineNames(ByVal Title As String,
                                      ByVal FirstName As String,
                                      ByVal LastName As String) As String
    Dim Name As String
    Name = Title

    If FirstName <> "" Then
      If Name <> "" Then
        Name = Name & " "
      End If
      Name = Name & FirstName
    End If

    If LastName <> "" Then
      If Name <> "" Then
        Name = Name & " "
      End If
      Name = Name & LastName
    End If

    Return Name
  End Function

#End Region

  Public Shared Function FormatXMLContent(ByVal XML As String) As String
    Dim xmlDoc As System.Xml.Linq.XElement
    Dim ReturnText As String = ""

    If XML Is Nothing OrElse XML Is DBNull.Value Then
      Return ""
    End If

    If XML = "" Then
      Return ""
    End If

    xmlDoc = System.Xml.Linq.XElement.Parse(XML)

    Dim xmlRecord As System.Xml.Linq.XElement = xmlDoc.FirstNode
    Do While xmlRecord IsNot Nothing
      Dim xmlField As System.Xml.Linq.XElement

      Dim Label As String = ""
      Dim Value As String = ""

      xmlField = xmlRecord.FirstNode
      Do While xmlField IsNot Nothing
        Select Case xmlField.Name.LocalName
          Case "label"
            Label = xmlField.Value
          Case "value"
            Value = xmlField.Value
          Case Else
        End Select
        xmlField = xmlField.NextNode
      Loop

      If ReturnText <> "" Then
        ReturnText = ReturnText & vbCrLf & vbCrLf
      End If
      ReturnText = ReturnText & Label & " : " & Value
      xmlRecord = xmlRecord.NextNode
    Loop

    Return ReturnText
  End Function

  ''' <summary>
  ''' Replicates old Visual Basic Chr() function
  ''' </summary>
  ''' <param name="Character"></param>
  ''' <returns></returns>
  Public Shared Function Chr(Character As Integer) As String
    Dim Bytes As Byte()

    Bytes = BitConverter.GetBytes(Character)
    Return System.Text.ASCIIEncoding.ASCII.GetString(Bytes, 0, 1)
  End Function

  Public Shared Function IsNumeric(Str As String) As Boolean
    Dim DecVal As Decimal
    Return Decimal.TryParse(Str, DecVal)
  End Function

  ''' <summary>
  ''' Return datetime for when Academic Year Starts
  ''' </summary>
  ''' <returns></returns>
  Public Shared Function AcademicYearStarts(YearNo As Integer, StartAcademicYearMonth As Integer) As DateTime
    Return New DateTime(YearNo, StartAcademicYearMonth, 1)
  End Function

  ''' <summary>
  ''' Return datetime for when Academic Year Ends
  ''' </summary>
  ''' <returns></returns>
  Public Shared Function AcademicYearEnds(YearNo As Integer, StartAcademicYearMonth As Integer) As DateTime
    Return AcademicYearStarts(YearNo + 1, StartAcademicYearMonth).AddDays(-1)
  End Function

  ''' <summary>
  ''' Return Academic Year Number for given Date
  ''' </summary>
  ''' <returns></returns>
  Public Shared Function AcademicYearNo(ByVal [Date] As DateTime, StartAcademicYearMonth As Integer) As Integer
    Dim YearNo As Integer
    YearNo = [Date].Year
    If StartAcademicYearMonth > [Date].Month Then
      YearNo = YearNo - 1
    End If
    Return YearNo
  End Function

  ''' <summary>
  ''' Return passed minutes as text in hours and minutes
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Shared Function MinutesAsHoursAndMinutes(ByVal Minutes As Integer) As String
    Dim Hours As Integer
    Dim RemainingMinutes As Integer
    Dim Result As String = ""

    Hours = Minutes \ 60
    RemainingMinutes = Minutes - (Hours * 60)

    If Hours > 0 Then
      Result = Hours & "hrs"
    End If
    If RemainingMinutes > 0 Then
      If Result <> "" Then
        Result = Result & " "
      End If
      Result = Result & RemainingMinutes & " mins"
    End If

    Return Result
  End Function

  Public Shared Function GetEnumList(Of T)() As List(Of KeyValuePair(Of T, String))

    Dim ListOfEnums As New List(Of KeyValuePair(Of T, String))
    Dim EnumArray As Array

    EnumArray = System.Enum.GetValues(GetType(T))

    For Each EnumValue As Object In EnumArray
      Dim EnumDescription As String = CType(EnumValue, System.Enum).GetEnumDescription
      ListOfEnums.Add(New KeyValuePair(Of T, String)(EnumValue, EnumDescription))
    Next

    Return ListOfEnums
  End Function

  ''' <summary>
  ''' Correctly formats Value for SQLite Repository
  ''' </summary>
  ''' <param name="Value"></param>
  ''' <param name="VBDataType"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Shared Function SetSQLiteNullable(ByVal Value As Object, ByVal VBDataType As String) As Object
    If Value Is Nothing Then
      Return DBNull.Value
    Else
      Select Case VBDataType.ToLower
        Case "guid"
          Return Value.ToString
        Case "date", "datetime"
          Return String.Format("{0:yyyy-MM-dd HH:mm}", Value)
        Case Else
          Return Value
      End Select
    End If
  End Function

  ''' <summary>
  ''' Correctly reads Value from SQLite Repository
  ''' </summary>
  ''' <param name="Value"></param>
  ''' <param name="VBDataType"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Shared Function ReadSQLiteNullable(Of T)(ByVal Value As Object, ByVal VBDataType As String) As Object
    If Value Is DBNull.Value Then
      If GetType(T) Is GetType(String) Then
        Return ""
      ElseIf GetType(T) Is GetType(Integer) Then
        Return 0
      ElseIf GetType(T) Is GetType(Decimal) Then
        Return 0
      Else
        Return Nothing
      End If
    Else
      Select Case VBDataType.ToLower
        Case "guid"
          Dim GuidValue As Guid = Guid.Parse(CStr(Value))
          If GuidValue = Guid.Empty Then Return Nothing
          Return GuidValue
        Case "datetime"
          If CStr(Value) = "" Then
            Return Nothing
          Else
            Return CType(Value, T)
          End If
        Case Else
          Return CType(Value, T)
      End Select
    End If
  End Function

#Region "Email Address Functions"
  ''' <summary>
  ''' Return True if Email Address is in a valid format
  ''' </summary>
  ''' <param name="EmailAddress"></param>
  ''' <returns></returns>
  Public Shared Function ValidEmail(ByVal EmailAddress As String) As Boolean
    Return System.Text.RegularExpressions.Regex.IsMatch(EmailAddress,
                                                        "^([0-9a-zA-Z]([-\.\w\']*[0-9a-zA-Z-_])*@([0-9a-zA-Z][-\w]*[0-9a-zA-Z]\.)+[a-zA-Z]{2,9})$")
  End Function
#End Region

  Public Shared Function ValidURL(ByVal URL As String) As Boolean
    Return System.Uri.IsWellFormedUriString(URL, UriKind.RelativeOrAbsolute)
  End Function

  ''' <summary>
  '''Return True if Postcode is in correct format for the country (UK by default)
  ''' </summary>
  ''' <param name="PostCode"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Shared Function ValidPostCode(ByVal PostCode As String, Optional CountryCode As String = "GB") As Boolean
    Select Case CountryCode
      Case "IE" 'Republic of Ireland
        Return System.Text.RegularExpressions.Regex.IsMatch(PostCode, _
          "(?:^[AC-FHKNPRTV-Y][0-9]{2}|D6W)[ -]?[0-9AC-FHKNPRTV-Y]{4}$")
      Case Else
        Return System.Text.RegularExpressions.Regex.IsMatch(PostCode,
          "^(?:(GIR 0AA)|((([A-Z-[QVX]][0-9][0-9]?)|(([A-Z-[QVX]][A-Z-[IJZ]][0-9][0-9]?)|(([A-Z-[QVX]][0-9][A-HJKPSTUW])|([A-Z-[QVX]][A-Z-[IJZ]][0-9][ABEHMNPRVWXY])))) [0-9][A-Z-[CIKMOV]]{2}))$")
    End Select
  End Function

  ''' <summary>
  ''' Check Number string only contains 0-9, a leading +, or Space characters
  ''' </summary>
  ''' <param name="Number"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Shared Function ValidTelNumber(ByVal Number As String) As Boolean
    If Number <> "" Then
      If Number.Length > 20 Then
        Return False
      End If
      If Number(0) <> "+" AndAlso Number(0) <> " " AndAlso Not Char.IsNumber(Number(0)) Then
        Return False
      End If
      If Number.Length > 1 Then
        For i = 1 To Number.Length - 1
          If Number(i) <> " " AndAlso Not Char.IsNumber(Number(i)) Then
            Return False
          End If
        Next
      End If
    End If
    Return True
  End Function

  Public Shared Function ValidDay(ByVal Day As String) As Boolean
    Select Case Day.ToLower
      Case "sun", "mon", "tue", "wed", "thu", "fri", "sat"
        Return True
      Case "sunday", "monday", "tuesday", "wednesday", "thursday", "friday", "saturday"
        Return True
      Case Else
        Return False
    End Select
  End Function

  ''' <summary>
  ''' Confirm Value is one that is in the validation list specified
  ''' </summary>
  ''' <typeparam name="T"></typeparam>
  ''' <param name="Value"></param>
  ''' <param name="ValidList"></param>
  ''' <returns></returns>
  Public Shared Function MustBeValue(Of T)(Value As T, ByVal ValidList As List(Of T))
    Return ValidList.Contains(Value)
  End Function

  ''' <summary>
  ''' Convert given Date/Time to same time on Later Date (if daylight saving has switched, adjust time by +1Hour/-1Hour)
  ''' </summary>
  ''' <param name="FromDateTime"></param>
  ''' <param name="ToDate"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Shared Function CalculateLocalDateTime(ByVal FromDateTime As DateTime, ToDate As DateTime) As DateTime
    Dim DaylightSavingCorrection As Integer = 0
    Dim NewLocalDateTime As DateTime

    If FromDateTime.IsDaylightSavingTime Then
      If Not ToDate.IsDaylightSavingTime Then
        DaylightSavingCorrection = -1
      End If
    Else
      If ToDate.IsDaylightSavingTime Then
        DaylightSavingCorrection = 1
      End If
    End If

    NewLocalDateTime = ToDate.Date
    NewLocalDateTime = NewLocalDateTime.AddHours(FromDateTime.Hour + DaylightSavingCorrection)
    Return NewLocalDateTime.AddMinutes(FromDateTime.Minute)
  End Function

End Class
