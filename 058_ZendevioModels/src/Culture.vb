' Supplies lookup lists of nationalities, cultures, countries, languages and currencies to the
' rest of the program, each exposed as a shared read-only property on Culture. Each list sits in a
' shared field that is filled on the first read of its property and reused after that.
' Nationalities and languages come from literal tables in this file. Cultures, countries and
' currencies are derived at run time from the specific cultures that .NET reports through
' CultureInfo and RegionInfo, and each currency also takes a numeric code from the literal
' ISOCurrencyList table, matched by its alphabetic code. GetNationalityDsc turns a stored
' nationality code back into display text using the nationality list, and no property depends on
' another having been read first.
Option Infer On

Imports Microsoft.VisualBasic
Imports System.Globalization
Imports System.ComponentModel
Imports System.Globalization.CultureInfo
Imports System.Linq

''' <summary>
''' Serves as a container: the nested classes are plain data records and every lookup is a shared
''' member, so callers use Culture.Xxx without creating an instance.
''' </summary>
Public Class Culture

  ''' <summary>
  ''' One nationality row; NationalityCode is the key that GetNationalityDsc searches on, and Sort
  ''' is the primary ordering key applied by ZendevioNationalityList before the alphabetical
  ''' tie-break on Nationality.
  ''' </summary>
  Public Class Nationality
    ''' <summary>
    ''' Holds the two-letter region code as written in the literal rows, e.g. "GB";
    ''' GetNationalityDsc and the sort do not read it.
    ''' </summary>
    Public Property CountryCode As String
    Public Property Country As String
    ''' <summary>
    ''' Holds a numeric code as text, e.g. "39" for British; lookups compare it as a string, so
    ''' "039" would not match "39".
    ''' </summary>
    Public Property NationalityCode As String
    Public Property Nationality As String
    ''' <summary>
    ''' Lower values come first in ZendevioNationalityList; in the literal data, 1 and 2 put British
    ''' and American at the top and every other row uses 9.
    ''' </summary>
    Public Property Sort As Integer

    ''' <summary>
    ''' Sort arrives as text and is converted with CInt, which is why the literal rows pass CStr(n);
    ''' text that CInt cannot read as a number makes the constructor throw instead of storing a
    ''' default.
    ''' </summary>
    Sub New(CountryCode As String, Country As String, NationalityCode As String, Nationality As String, Sort As String)
      Me.CountryCode = CountryCode
      Me.Country = Country
      Me.NationalityCode = NationalityCode
      Me.Nationality = Nationality
      ' Converting once here means later sorting compares integers; had Sort stayed a string, "10"
      ' would order before "9".
      Me.Sort = CInt(Sort)
    End Sub

  End Class

  ''' <summary>
  ''' One specific culture paired with facts about its region; only CultureDefList creates these.
  ''' </summary>
  Public Class CultureDef
    ''' <summary>
    ''' Holds CultureInfo.Name of a specific culture, e.g. "en-GB", while CultureName holds that
    ''' culture's DisplayName, which is what CultureDefList sorts on.
    ''' </summary>
    Public Property CultureCode As String
    Public Property CultureName As String
    Public Property Country2Code As String
    Public Property Country3Code As String
    Public Property ISOCurrencySymbol As String

    ''' <summary>
    ''' CultureDefList passes the region's two- and three-letter ISO names as the country codes and
    ''' the region's alphabetic currency code as ISOCurrencySymbol, so two cultures of one region
    ''' share all three values.
    ''' </summary>
    Public Sub New(CultureCode As String, CultureName As String, Country2Code As String, Country3Code As String, ISOCurrencySymbol As String)
      Me.CultureCode = CultureCode
      Me.CultureName = CultureName
      Me.Country2Code = Country2Code
      Me.Country3Code = Country3Code
      Me.ISOCurrencySymbol = ISOCurrencySymbol
    End Sub

  End Class

  ''' <summary>
  ''' One region as listed by ZendevioCountryList, holding its English name and its two- and
  ''' three-letter region codes.
  ''' </summary>
  Public Class Country
    ''' <summary>
    ''' Holds RegionInfo.EnglishName; ZendevioCountryList orders by this name except for the regions
    ''' whose sort key it overrides.
    ''' </summary>
    Public Property CountryName As String
    Public Property Country2Code As String
    Public Property Country3Code As String

    Public Sub New(CountryName As String,  Country2Code As String, Country3Code As String)
      Me.CountryName = CountryName
      Me.Country2Code = Country2Code
      Me.Country3Code = Country3Code
    End Sub
  End Class

  ''' <summary>
  ''' One entry of the literal language table built in LoadLanguages.
  ''' </summary>
  Public Class Language
    ''' <summary>
    ''' True marks the languages that ZendevioSupportedLanguageList returns; the rest appear only in
    ''' ZendevioLanguageList.
    ''' </summary>
    Public Property Supported As Boolean
    Public Property LanguageName As String
    Public Property LanguageNativeName As String
    ''' <summary>
    ''' Holds the two-letter code such as "en", while Language3Code holds the three-letter form such
    ''' as "eng".
    ''' </summary>
    Public Property Language2Code As String
    Public Property Language3Code As String

    Public Sub New(Supported As Boolean, LanguageName As String, LanguageNativeName As String, Language2Code As String, Language3Code As String)
      Me.Supported = Supported
      Me.LanguageName = LanguageName
      Me.LanguageNativeName = LanguageNativeName
      Me.Language2Code = Language2Code
      Me.Language3Code = Language3Code
    End Sub
  End Class

  ''' <summary>
  ''' One row per region from CurrencyList, so a currency used in several regions appears once for
  ''' each of them.
  ''' </summary>
  Public Class Currency
    Public Property Code As String
    Public Property Description As String
    Public Property Symbol As String
    ''' <summary>
    ''' Holds the region's integer GeoId converted to text with CStr, so it reads as decimal digits.
    ''' </summary>
    Public Property GeoID As String
    ''' <summary>
    ''' Filled from ISOCurrencyList by alphabetic code; it stays Nothing when the code has no entry
    ''' there.
    ''' </summary>
    Public Property ISOCode As String

    Sub New(Code As String, Description As String, Symbol As String, GeoID As String, ISOCode As String)
      Me.Code = Code
      Me.Description = Description
      Me.Symbol = Symbol
      Me.GeoID = GeoID
      Me.ISOCode = ISOCode
    End Sub
  End Class

  ''' <summary>
  ''' Cache behind ZendevioNationalityList: Nothing until that property is first read, then holding
  ''' the unsorted literal rows for the life of the process.
  ''' </summary>
  Private Shared m_ZendevioNationalityList As List(Of Nationality)
  ''' <summary>
  ''' Cache behind CultureDefList, built from the specific cultures the runtime reports and kept in
  ''' the order they were added.
  ''' </summary>
  Private Shared m_CultureDefList As List(Of CultureDef)
  ''' <summary>
  ''' Cache behind ZendevioCountryList, already in display order when built, because the property
  ''' returns it without sorting again.
  ''' </summary>
  Private Shared m_ZendevioCountryList As List(Of Country)
  ''' <summary>
  ''' Cache behind both language properties; only LoadLanguages assigns it, and both getters call
  ''' that when it is still Nothing.
  ''' </summary>
  Private Shared m_ZendevioLanguageList As List(Of Language)
  ''' <summary>
  ''' Cache behind CurrencyList; once set, every later read returns this same list object.
  ''' </summary>
  Private Shared m_CurrencyList As List(Of Currency)

  ''' <summary>
  ''' Pairs an alphabetic currency code with its numeric code held as text, written without leading
  ''' zeros, so ALL maps to "8". Keys repeat, but the repeated keys here carry the same value.
  ''' CurrencyList searches with Where(...).FirstOrDefault, which takes the first pair whose key
  ''' matches, so a repeat changes nothing. Only CurrencyList reads the table, and its order has no
  ''' other effect.
  ''' </summary>
  Private Shared ISOCurrencyList As New List(Of KeyValuePair(Of String,String)) From {
    New KeyValuePair(Of String, String)("AFN", "971"),
    New KeyValuePair(Of String, String)("AFN", "971"),
    New KeyValuePair(Of String, String)("EUR", "978"),
    New KeyValuePair(Of String, String)("ALL", "8"),
    New KeyValuePair(Of String, String)("DZD", "12"),
    New KeyValuePair(Of String, String)("USD", "840"),
    New KeyValuePair(Of String, String)("EUR", "978"),
    New KeyValuePair(Of String, String)("AOA", "973"),
    New KeyValuePair(Of String, String)("XCD", "951"),
    New KeyValuePair(Of String, String)("XCD", "951"),
    New KeyValuePair(Of String, String)("ARS", "32"),
    New KeyValuePair(Of String, String)("AMD", "51"),
    New KeyValuePair(Of String, String)("AWG", "533"),
    New KeyValuePair(Of String, String)("AUD", "36"),
    New KeyValuePair(Of String, String)("EUR", "978"),
    New KeyValuePair(Of String, String)("AZN", "944"),
    New KeyValuePair(Of String, String)("BSD", "44"),
    New KeyValuePair(Of String, String)("BHD", "48"),
    New KeyValuePair(Of String, String)("BDT", "50"),
    New KeyValuePair(Of String, String)("BBD", "52"),
    New KeyValuePair(Of String, String)("BYN", "933"),
    New KeyValuePair(Of String, String)("EUR", "978"),
    New KeyValuePair(Of String, String)("BZD", "84"),
    New KeyValuePair(Of String, String)("XOF", "952"),
    New KeyValuePair(Of String, String)("BMD", "60"),
    New KeyValuePair(Of String, String)("INR", "356"),
    New KeyValuePair(Of String, String)("BTN", "64"),
    New KeyValuePair(Of String, String)("BOB", "68"),
    New KeyValuePair(Of String, String)("BOV", "984"),
    New KeyValuePair(Of String, String)("USD", "840"),
    New KeyValuePair(Of String, String)("BAM", "977"),
    New KeyValuePair(Of String, String)("BWP", "72"),
    New KeyValuePair(Of String, String)("NOK", "578"),
    New KeyValuePair(Of String, String)("BRL", "986"),
    New KeyValuePair(Of String, String)("USD", "840"),
    New KeyValuePair(Of String, String)("BND", "96"),
    New KeyValuePair(Of String, String)("BGN", "975"),
    New KeyValuePair(Of String, String)("XOF", "952"),
    New KeyValuePair(Of String, String)("BIF", "108"),
    New KeyValuePair(Of String, String)("CVE", "132"),
    New KeyValuePair(Of String, String)("KHR", "116"),
    New KeyValuePair(Of String, String)("XAF", "950"),
    New KeyValuePair(Of String, String)("CAD", "124"),
    New KeyValuePair(Of String, String)("KYD", "136"),
    New KeyValuePair(Of String, String)("XAF", "950"),
    New KeyValuePair(Of String, String)("XAF", "950"),
    New KeyValuePair(Of String, String)("CLP", "152"),
    New KeyValuePair(Of String, String)("CLF", "990"),
    New KeyValuePair(Of String, String)("CNY", "156"),
    New KeyValuePair(Of String, String)("AUD", "36"),
    New KeyValuePair(Of String, String)("AUD", "36"),
    New KeyValuePair(Of String, String)("COP", "170"),
    New KeyValuePair(Of String, String)("COU", "970"),
    New KeyValuePair(Of String, String)("KMF", "174"),
    New KeyValuePair(Of String, String)("CDF", "976"),
    New KeyValuePair(Of String, String)("XAF", "950"),
    New KeyValuePair(Of String, String)("NZD", "554"),
    New KeyValuePair(Of String, String)("CRC", "188"),
    New KeyValuePair(Of String, String)("XOF", "952"),
    New KeyValuePair(Of String, String)("HRK", "191"),
    New KeyValuePair(Of String, String)("CUP", "192"),
    New KeyValuePair(Of String, String)("CUC", "931"),
    New KeyValuePair(Of String, String)("ANG", "532"),
    New KeyValuePair(Of String, String)("EUR", "978"),
    New KeyValuePair(Of String, String)("CZK", "203"),
    New KeyValuePair(Of String, String)("DKK", "208"),
    New KeyValuePair(Of String, String)("DJF", "262"),
    New KeyValuePair(Of String, String)("XCD", "951"),
    New KeyValuePair(Of String, String)("DOP", "214"),
    New KeyValuePair(Of String, String)("USD", "840"),
    New KeyValuePair(Of String, String)("EGP", "818"),
    New KeyValuePair(Of String, String)("SVC", "222"),
    New KeyValuePair(Of String, String)("USD", "840"),
    New KeyValuePair(Of String, String)("XAF", "950"),
    New KeyValuePair(Of String, String)("ERN", "232"),
    New KeyValuePair(Of String, String)("EUR", "978"),
    New KeyValuePair(Of String, String)("SZL", "748"),
    New KeyValuePair(Of String, String)("ETB", "230"),
    New KeyValuePair(Of String, String)("EUR", "978"),
    New KeyValuePair(Of String, String)("FKP", "238"),
    New KeyValuePair(Of String, String)("DKK", "208"),
    New KeyValuePair(Of String, String)("FJD", "242"),
    New KeyValuePair(Of String, String)("EUR", "978"),
    New KeyValuePair(Of String, String)("EUR", "978"),
    New KeyValuePair(Of String, String)("EUR", "978"),
    New KeyValuePair(Of String, String)("XPF", "953"),
    New KeyValuePair(Of String, String)("EUR", "978"),
    New KeyValuePair(Of String, String)("XAF", "950"),
    New KeyValuePair(Of String, String)("GMD", "270"),
    New KeyValuePair(Of String, String)("GEL", "981"),
    New KeyValuePair(Of String, String)("EUR", "978"),
    New KeyValuePair(Of String, String)("GHS", "936"),
    New KeyValuePair(Of String, String)("GIP", "292"),
    New KeyValuePair(Of String, String)("EUR", "978"),
    New KeyValuePair(Of String, String)("DKK", "208"),
    New KeyValuePair(Of String, String)("XCD", "951"),
    New KeyValuePair(Of String, String)("EUR", "978"),
    New KeyValuePair(Of String, String)("USD", "840"),
    New KeyValuePair(Of String, String)("GTQ", "320"),
    New KeyValuePair(Of String, String)("GBP", "826"),
    New KeyValuePair(Of String, String)("GNF", "324"),
    New KeyValuePair(Of String, String)("XOF", "952"),
    New KeyValuePair(Of String, String)("GYD", "328"),
    New KeyValuePair(Of String, String)("HTG", "332"),
    New KeyValuePair(Of String, String)("USD", "840"),
    New KeyValuePair(Of String, String)("AUD", "36"),
    New KeyValuePair(Of String, String)("EUR", "978"),
    New KeyValuePair(Of String, String)("HNL", "340"),
    New KeyValuePair(Of String, String)("HKD", "344"),
    New KeyValuePair(Of String, String)("HUF", "348"),
    New KeyValuePair(Of String, String)("ISK", "352"),
    New KeyValuePair(Of String, String)("INR", "356"),
    New KeyValuePair(Of String, String)("IDR", "360"),
    New KeyValuePair(Of String, String)("XDR", "960"),
    New KeyValuePair(Of String, String)("IRR", "364"),
    New KeyValuePair(Of String, String)("IQD", "368"),
    New KeyValuePair(Of String, String)("EUR", "978"),
    New KeyValuePair(Of String, String)("GBP", "826"),
    New KeyValuePair(Of String, String)("ILS", "376"),
    New KeyValuePair(Of String, String)("EUR", "978"),
    New KeyValuePair(Of String, String)("JMD", "388"),
    New KeyValuePair(Of String, String)("JPY", "392"),
    New KeyValuePair(Of String, String)("GBP", "826"),
    New KeyValuePair(Of String, String)("JOD", "400"),
    New KeyValuePair(Of String, String)("KZT", "398"),
    New KeyValuePair(Of String, String)("KES", "404"),
    New KeyValuePair(Of String, String)("AUD", "36"),
    New KeyValuePair(Of String, String)("KPW", "408"),
    New KeyValuePair(Of String, String)("KRW", "410"),
    New KeyValuePair(Of String, String)("KWD", "414"),
    New KeyValuePair(Of String, String)("KGS", "417"),
    New KeyValuePair(Of String, String)("LAK", "418"),
    New KeyValuePair(Of String, String)("EUR", "978"),
    New KeyValuePair(Of String, String)("LBP", "422"),
    New KeyValuePair(Of String, String)("LSL", "426"),
    New KeyValuePair(Of String, String)("ZAR", "710"),
    New KeyValuePair(Of String, String)("LRD", "430"),
    New KeyValuePair(Of String, String)("LYD", "434"),
    New KeyValuePair(Of String, String)("CHF", "756"),
    New KeyValuePair(Of String, String)("EUR", "978"),
    New KeyValuePair(Of String, String)("EUR", "978"),
    New KeyValuePair(Of String, String)("MOP", "446"),
    New KeyValuePair(Of String, String)("MKD", "807"),
    New KeyValuePair(Of String, String)("MGA", "969"),
    New KeyValuePair(Of String, String)("MWK", "454"),
    New KeyValuePair(Of String, String)("MYR", "458"),
    New KeyValuePair(Of String, String)("MVR", "462"),
    New KeyValuePair(Of String, String)("XOF", "952"),
    New KeyValuePair(Of String, String)("EUR", "978"),
    New KeyValuePair(Of String, String)("USD", "840"),
    New KeyValuePair(Of String, String)("EUR", "978"),
    New KeyValuePair(Of String, String)("MRU", "929"),
    New KeyValuePair(Of String, String)("MUR", "480"),
    New KeyValuePair(Of String, String)("EUR", "978"),
    New KeyValuePair(Of String, String)("XUA", "965"),
    New KeyValuePair(Of String, String)("MXN", "484"),
    New KeyValuePair(Of String, String)("MXV", "979"),
    New KeyValuePair(Of String, String)("USD", "840"),
    New KeyValuePair(Of String, String)("MDL", "498"),
    New KeyValuePair(Of String, String)("EUR", "978"),
    New KeyValuePair(Of String, String)("MNT", "496"),
    New KeyValuePair(Of String, String)("EUR", "978"),
    New KeyValuePair(Of String, String)("XCD", "951"),
    New KeyValuePair(Of String, String)("MAD", "504"),
    New KeyValuePair(Of String, String)("MZN", "943"),
    New KeyValuePair(Of String, String)("MMK", "104"),
    New KeyValuePair(Of String, String)("NAD", "516"),
    New KeyValuePair(Of String, String)("ZAR", "710"),
    New KeyValuePair(Of String, String)("AUD", "36"),
    New KeyValuePair(Of String, String)("NPR", "524"),
    New KeyValuePair(Of String, String)("EUR", "978"),
    New KeyValuePair(Of String, String)("XPF", "953"),
    New KeyValuePair(Of String, String)("NZD", "554"),
    New KeyValuePair(Of String, String)("NIO", "558"),
    New KeyValuePair(Of String, String)("XOF", "952"),
    New KeyValuePair(Of String, String)("NGN", "566"),
    New KeyValuePair(Of String, String)("NZD", "554"),
    New KeyValuePair(Of String, String)("AUD", "36"),
    New KeyValuePair(Of String, String)("USD", "840"),
    New KeyValuePair(Of String, String)("NOK", "578"),
    New KeyValuePair(Of String, String)("OMR", "512"),
    New KeyValuePair(Of String, String)("PKR", "586"),
    New KeyValuePair(Of String, String)("USD", "840"),
    New KeyValuePair(Of String, String)("PAB", "590"),
    New KeyValuePair(Of String, String)("USD", "840"),
    New KeyValuePair(Of String, String)("PGK", "598"),
    New KeyValuePair(Of String, String)("PYG", "600"),
    New KeyValuePair(Of String, String)("PEN", "604"),
    New KeyValuePair(Of String, String)("PHP", "608"),
    New KeyValuePair(Of String, String)("NZD", "554"),
    New KeyValuePair(Of String, String)("PLN", "985"),
    New KeyValuePair(Of String, String)("EUR", "978"),
    New KeyValuePair(Of String, String)("USD", "840"),
    New KeyValuePair(Of String, String)("QAR", "634"),
    New KeyValuePair(Of String, String)("EUR", "978"),
    New KeyValuePair(Of String, String)("RON", "946"),
    New KeyValuePair(Of String, String)("RUB", "643"),
    New KeyValuePair(Of String, String)("RWF", "646"),
    New KeyValuePair(Of String, String)("EUR", "978"),
    New KeyValuePair(Of String, String)("SHP", "654"),
    New KeyValuePair(Of String, String)("XCD", "951"),
    New KeyValuePair(Of String, String)("XCD", "951"),
    New KeyValuePair(Of String, String)("EUR", "978"),
    New KeyValuePair(Of String, String)("EUR", "978"),
    New KeyValuePair(Of String, String)("XCD", "951"),
    New KeyValuePair(Of String, String)("WST", "882"),
    New KeyValuePair(Of String, String)("EUR", "978"),
    New KeyValuePair(Of String, String)("STN", "930"),
    New KeyValuePair(Of String, String)("SAR", "682"),
    New KeyValuePair(Of String, String)("XOF", "952"),
    New KeyValuePair(Of String, String)("RSD", "941"),
    New KeyValuePair(Of String, String)("SCR", "690"),
    New KeyValuePair(Of String, String)("SLL", "694"),
    New KeyValuePair(Of String, String)("SGD", "702"),
    New KeyValuePair(Of String, String)("ANG", "532"),
    New KeyValuePair(Of String, String)("XSU", "994"),
    New KeyValuePair(Of String, String)("EUR", "978"),
    New KeyValuePair(Of String, String)("EUR", "978"),
    New KeyValuePair(Of String, String)("SBD", "90"),
    New KeyValuePair(Of String, String)("SOS", "706"),
    New KeyValuePair(Of String, String)("ZAR", "710"),
    New KeyValuePair(Of String, String)("SSP", "728"),
    New KeyValuePair(Of String, String)("EUR", "978"),
    New KeyValuePair(Of String, String)("LKR", "144"),
    New KeyValuePair(Of String, String)("SDG", "938"),
    New KeyValuePair(Of String, String)("SRD", "968"),
    New KeyValuePair(Of String, String)("NOK", "578"),
    New KeyValuePair(Of String, String)("SEK", "752"),
    New KeyValuePair(Of String, String)("CHF", "756"),
    New KeyValuePair(Of String, String)("CHE", "947"),
    New KeyValuePair(Of String, String)("CHW", "948"),
    New KeyValuePair(Of String, String)("SYP", "760"),
    New KeyValuePair(Of String, String)("TWD", "901"),
    New KeyValuePair(Of String, String)("TJS", "972"),
    New KeyValuePair(Of String, String)("TZS", "834"),
    New KeyValuePair(Of String, String)("THB", "764"),
    New KeyValuePair(Of String, String)("USD", "840"),
    New KeyValuePair(Of String, String)("XOF", "952"),
    New KeyValuePair(Of String, String)("NZD", "554"),
    New KeyValuePair(Of String, String)("TOP", "776"),
    New KeyValuePair(Of String, String)("TTD", "780"),
    New KeyValuePair(Of String, String)("TND", "788"),
    New KeyValuePair(Of String, String)("TRY", "949"),
    New KeyValuePair(Of String, String)("TMT", "934"),
    New KeyValuePair(Of String, String)("USD", "840"),
    New KeyValuePair(Of String, String)("AUD", "36"),
    New KeyValuePair(Of String, String)("UGX", "800"),
    New KeyValuePair(Of String, String)("UAH", "980"),
    New KeyValuePair(Of String, String)("AED", "784"),
    New KeyValuePair(Of String, String)("GBP", "826"),
    New KeyValuePair(Of String, String)("USD", "840"),
    New KeyValuePair(Of String, String)("USD", "840"),
    New KeyValuePair(Of String, String)("USN", "997"),
    New KeyValuePair(Of String, String)("UYU", "858"),
    New KeyValuePair(Of String, String)("UYI", "940"),
    New KeyValuePair(Of String, String)("UYW", "927"),
    New KeyValuePair(Of String, String)("UZS", "860"),
    New KeyValuePair(Of String, String)("VUV", "548"),
    New KeyValuePair(Of String, String)("VES", "928"),
    New KeyValuePair(Of String, String)("VND", "704"),
    New KeyValuePair(Of String, String)("USD", "840"),
    New KeyValuePair(Of String, String)("USD", "840"),
    New KeyValuePair(Of String, String)("XPF", "953"),
    New KeyValuePair(Of String, String)("MAD", "504"),
    New KeyValuePair(Of String, String)("YER", "886"),
    New KeyValuePair(Of String, String)("ZMW", "967"),
    New KeyValuePair(Of String, String)("ZWL", "932")
  }

  ''' <summary>
  ''' Returns the display nationality for a stored code, so "39" gives "British". When no row
  ''' matches, the code itself comes back unchanged, so an unknown "999" displays as "999".
  ''' </summary>
  Shared Function GetNationalityDsc(NationalityCode As String) As String
    ' Reads ZendevioNationalityList, which sorts a fresh copy on every call, so each lookup costs
    ' a sort plus a linear scan; the match is a VB string comparison on the code text, and the
    ' first row in sorted order wins.
    Dim Nationality = ZendevioNationalityList.Where(Function(x) x.NationalityCode = NationalityCode).FirstOrDefault
    If Nationality IsNot Nothing Then
      Return Nationality.Nationality
    Else
      Return NationalityCode
    End If
  End Function

  ''' <summary>
  ''' Returns a new list on every read: the cached rows are re-sorted and copied with ToList. Adding
  ''' or removing items in the result therefore leaves the cache untouched, while the Nationality
  ''' objects themselves are shared with the cache, so editing a property of one changes it for all
  ''' callers.
  ''' </summary>
  Public Shared ReadOnly Property ZendevioNationalityList As List(Of Nationality)
    Get
      ' The literal rows are built once; later reads skip straight to the sort below.
      If m_ZendevioNationalityList Is Nothing Then

        'The Country, NationalityCode and Sort should match Tortenix
        m_ZendevioNationalityList = New List(Of Nationality) From {
          New Nationality("GB", "United Kingdom", CStr(39), "British", CStr(1)),
          New Nationality("US", "United States of America", CStr(40), "American", CStr(2)),
          New Nationality("AD", "Andorra", CStr(53), "Andorian", CStr(9)),
          New Nationality("AE", "United Arab Emirates", CStr(126), "Emirian", CStr(9)),
          New Nationality("AF", "Afghanistan", CStr(133), "Afghani", CStr(9)),
          New Nationality("AI", "Anguilla", CStr(55), "Anguillan", CStr(9)),
          New Nationality("AL", "Albania", CStr(300), "Albanian", CStr(9)),
          New Nationality("AM", "Armenia", CStr(58), "Armenian", CStr(9)),
          New Nationality("AO", "Angola", CStr(54), "Angolian", CStr(9)),
          New Nationality("AR", "Argentina", CStr(57), "Argentine", CStr(9)),
          New Nationality("AT", "Austria", CStr(3), "Austrian", CStr(9)),
          New Nationality("AU", "Australia", CStr(2), "Australian", CStr(9)),
          New Nationality("AW", "Aruba", CStr(59), "Arubian", CStr(9)),
          New Nationality("AZ", "Azerbaijan", CStr(400), "Azerbaijani", CStr(9)),
          New Nationality("BA", "Bangladesh", CStr(45), "Bangladeshi", CStr(9)),
          New Nationality("BB", "Barbados", CStr(63), "Barbadian", CStr(9)),
          New Nationality("BE", "Belgium", CStr(4), "Belgian", CStr(9)),
          New Nationality("BH", "Bahrain", CStr(62), "Bahrainian", CStr(9)),
          New Nationality("BM", "Bermuda", CStr(67), "Bermuda", CStr(9)),
          New Nationality("BO", "Bolivia", CStr(69), "Bolivian", CStr(9)),
          New Nationality("BR", "Brazil", CStr(43), "Brazilian", CStr(9)),
          New Nationality("BS", "Bahamas", CStr(61), "Bahameese", CStr(9)),
          New Nationality("BT", "Bhutan", CStr(68), "Bhutanese", CStr(9)),
          New Nationality("BU", "Bulgaria", CStr(44), "Bulgarian", CStr(9)),
          New Nationality("BY", "Belarus", CStr(64), "Belarusian", CStr(9)),
          New Nationality("BZ", "Belize", CStr(65), "Belizean", CStr(9)),
          New Nationality("BW", "Botswana", CStr(302), "Batswana", CStr(9)),
          New Nationality("CA", "Canada", CStr(6), "Canadian", CStr(9)),
          New Nationality("CG", "Congo", CStr(72), "Congolese", CStr(9)),
          New Nationality("CN", "China", CStr(51), "Chinese", CStr(9)),
          New Nationality("CH", "Switzerland", CStr(35), "Swiss", CStr(9)),
          New Nationality("CL", "Chile", CStr(71), "Chilean", CStr(9)),
          New Nationality("CM", "Cameroon", CStr(70), "Cameroonian", CStr(9)),
          New Nationality("CO", "Columbia", CStr(46), "Columbian", CStr(9)),
          New Nationality("CZ", "Czech Republic", CStr(50), "Czech", CStr(9)),
          New Nationality("CR", "Costa Rica", CStr(73), "Costa Rican", CStr(9)),
          New Nationality("CU", "Cuba", CStr(75), "Cuban", CStr(9)),
          New Nationality("CY", "Cyprus", CStr(76), "Cypriot", CStr(9)),
          New Nationality("DE", "Germany", CStr(10), "German", CStr(9)),
          New Nationality("DK", "Denmark", CStr(7), "Danish", CStr(9)),
          New Nationality("DM", "Dominica", CStr(77), "Dominican", CStr(9)),
          New Nationality("DZ", "Algeria", CStr(301), "Algerian", CStr(9)),
          New Nationality("EC", "Ecuador", CStr(78), "Ecuadorean", CStr(9)),
          New Nationality("EE", "Estonia", CStr(79), "Estonian", CStr(9)),
          New Nationality("EG", "Egypt", CStr(8), "Egyptian", CStr(9)),
          New Nationality("ES", "Spain", CStr(32), "Spanish", CStr(9)),
          New Nationality("ET", "Ethiopia", CStr(80), "Ethiopian", CStr(9)),
          New Nationality("FI", "Finland", CStr(82), "Finnish", CStr(9)),
          New Nationality("FJ", "Fiji", CStr(81), "Fijian", CStr(9)),
          New Nationality("FR", "France", CStr(9), "French", CStr(9)),
          New Nationality("GE", "Georgia", CStr(83), "Georgian", CStr(9)),
          New Nationality("GH", "Ghana", CStr(84), "Ghanaian", CStr(9)),
          New Nationality("GN", "Guinea", CStr(86), "Guinean", CStr(9)),
          New Nationality("GR", "Greece", CStr(11), "Greek", CStr(9)),
          New Nationality("GY", "Guyana", CStr(87), "Guyanese", CStr(9)),
          New Nationality("HK", "Hong Kong", CStr(13), "Chinese", CStr(9)),
          New Nationality("HR", "Croatia", CStr(74), "Croatian", CStr(9)),
          New Nationality("HU", "Hungary", CStr(14), "Hungarian", CStr(9)),
          New Nationality("ID", "Indonesia", CStr(16), "Indonesian", CStr(9)),
          New Nationality("IE", "Ireland", CStr(90), "Irish", CStr(9)),
          New Nationality("IN", "India", CStr(15), "Indian", CStr(9)),
          New Nationality("IQ", "Iraq", CStr(89), "Iraqi", CStr(9)),
          New Nationality("IR", "Iran", CStr(17), "Iranian", CStr(9)),
          New Nationality("IL", "Israel", CStr(18), "Israeli", CStr(9)),
          New Nationality("IS", "Iceland", CStr(88), "Icelander", CStr(9)),
          New Nationality("IT", "Italy", CStr(19), "Italian", CStr(9)),
          New Nationality("JM", "Jamaica", CStr(91), "Jamaican", CStr(9)),
          New Nationality("JO", "Jordan", CStr(92), "Jordanian", CStr(9)),
          New Nationality("JP", "Japan", CStr(20), "Japanese", CStr(9)),
          New Nationality("KE", "Kenya", CStr(94), "Kenyan", CStr(9)),
          New Nationality("KH", "Cambodia", CStr(303), "Cambodian", CStr(9)),
          New Nationality("KP", "North Korea", CStr(308), "North Korean", CStr(9)),
          New Nationality("KR", "South Korea", CStr(307), "South Korean", CStr(9)),
          New Nationality("KW", "Kuwait", CStr(95), "Kuwaiti", CStr(9)),
          New Nationality("KZ", "Kazakhstan", CStr(93), "Kazakhstani", CStr(9)),
          New Nationality("LB", "Lebanon", CStr(96), "Lebanese", CStr(9)),
          New Nationality("LY", "Libya", CStr(434), "Libyan", CStr(9)),
          New Nationality("LK", "Sri Lanka", CStr(33), "Sri Lankan", CStr(9)),
          New Nationality("LV", "Latvia", CStr(428), "Latvian", CStr(9)),
          New Nationality("LT", "Lithuania", CStr(97), "Lithuanian", CStr(9)),
          New Nationality("LU", "Luxembourg", CStr(98), "Luxembourger", CStr(9)),
          New Nationality("MA", "Morocco", CStr(104), "Moroccan", CStr(9)),
          New Nationality("MC", "Monaco", CStr(102), "Monegasque", CStr(9)),
          New Nationality("MX", "Mexico", CStr(47), "Mexican", CStr(9)),
          New Nationality("MM", "Myanmar", CStr(105), "Mayanmarese", CStr(9)),
          New Nationality("MN", "Mongolia", CStr(103), "Mongolian", CStr(9)),
          New Nationality("MO", "Macau", CStr(42), "Macau", CStr(9)),
          New Nationality("MT", "Malta", CStr(305), "Maltese", CStr(9)),
          New Nationality("MU", "Mauritius", CStr(100), "Mauritian", CStr(9)),
          New Nationality("MV", "Maldives", CStr(99), "Maldivan", CStr(9)),
          New Nationality("MY", "Malaysia", CStr(22), "Malaysian", CStr(9)),
          New Nationality("MW", "Malawi", CStr(304), "Malawian", CStr(9)),
          New Nationality("NA", "Namibia", CStr(106), "Namibian", CStr(9)),
          New Nationality("NI", "Nicaragua", CStr(558), "Nicaraguan", CStr(9)),
          New Nationality("NG", "Nigeria", CStr(108), "Nigerian", CStr(9)),
          New Nationality("NL", "Netherland", CStr(12), "Dutch", CStr(9)),
          New Nationality("NO", "Norway", CStr(24), "Norwegian", CStr(9)),
          New Nationality("NP", "Nepal", CStr(107), "Nepalese", CStr(9)),
          New Nationality("NZ", "New Zealand", CStr(23), "New Zealander", CStr(9)),
          New Nationality("OM", "Oman", CStr(109), "Omani", CStr(9)),
          New Nationality("PA", "Panama", CStr(110), "Panamanian", CStr(9)),
          New Nationality("PE", "Peru", CStr(112), "Peruvian", CStr(9)),
          New Nationality("PH", "Philippines", CStr(27), "Filipino", CStr(9)),
          New Nationality("PK", "Pakistan", CStr(26), "Pakistani", CStr(9)),
          New Nationality("PO", "Poland", CStr(28), "Polish", CStr(9)),
          New Nationality("PT", "Portugal", CStr(113), "Portugees", CStr(9)),
          New Nationality("PY", "Paraguay", CStr(111), "Paraguayan", CStr(9)),
          New Nationality("QA", "Qatar", CStr(115), "Qatari", CStr(9)),
          New Nationality("RO", "Romania", CStr(48), "Romanian", CStr(9)),
          New Nationality("RU", "Russia", CStr(29), "Russian", CStr(9)),
          New Nationality("SA", "Saudi Arabia", CStr(116), "Saudi Arabian", CStr(9)),
          New Nationality("SC", "Seychelles", CStr(119), "Seychellois", CStr(9)),
          New Nationality("SE", "Sweden", CStr(34), "Swedish", CStr(9)),
          New Nationality("SG", "Singapore", CStr(30), "Singaporean", CStr(9)),
          New Nationality("SI", "Slovenia", CStr(306), "Slovenian", CStr(9)),
          New Nationality("SK", "Slovakia", CStr(120), "Slovakian", CStr(9)),
          New Nationality("SN", "Senegal", CStr(117), "Senegalese", CStr(9)),
          New Nationality("SO", "Somalia", CStr(121), "Somali", CStr(9)),
          New Nationality("SY", "Syria", CStr(901), "Syrian", CStr(9)),
          New Nationality("SD", "Sudan", CStr(729), "Sudanese", CStr(9)),
          New Nationality("LC", "St. Lucia", CStr(902), "St. Lucian", CStr(9)),
          New Nationality("VC", "St. Vincent and the Grenadines", CStr(903), "St. Vincentian", CStr(9)),
          New Nationality("TH", "Thailand", CStr(37), "Thai", CStr(9)),
          New Nationality("TN", "Tunisia", CStr(123), "Tunisian", CStr(9)),
          New Nationality("TR", "Turkey", CStr(38), "Turkish", CStr(9)),
          New Nationality("TW", "Taiwan", CStr(36), "Taiwanese", CStr(9)),
          New Nationality("TZ", "Tanzania", CStr(122), "Tanzanian", CStr(9)),
          New Nationality("UA", "Ukraine", CStr(125), "Ukrainian", CStr(9)),
          New Nationality("UG", "Uganda", CStr(124), "Ugandan", CStr(9)),
          New Nationality("UY", "Uruguay", CStr(127), "Uruguayan", CStr(9)),
          New Nationality("UZ", "Uzbekistan", CStr(128), "Uzbekistani", CStr(9)),
          New Nationality("VE", "Venezuela", CStr(49), "Venezuelan", CStr(9)),
          New Nationality("VN", "Vietnam", CStr(1), "Vietnamese", CStr(9)),
          New Nationality("YE", "Yemen", CStr(130), "Yemeni", CStr(9)),
          New Nationality("ZA", "South Africa", CStr(31), "South African", CStr(9)),
          New Nationality("ZM", "Zambia", CStr(131), "Zambian", CStr(9)),
          New Nationality("ZW", "Zimbabwe", CStr(132), "Zimbabwean", CStr(9))
        }

      End If

      ' OrderBy is stable, so the second OrderBy sorts by Sort and keeps the alphabetical
      ' Nationality order among equal Sort values, the same result as
      ' OrderBy(Sort).ThenBy(Nationality). With the data above, British (Sort 1) comes first and
      ' American (Sort 2) second, followed by all Sort 9 rows alphabetically: Afghani, Albanian,
      ' Algerian and so on. The two "Chinese" rows keep their source order, CN before HK.
      Return m_ZendevioNationalityList.OrderBy(Function(x) x.Nationality).OrderBy(Function(x) x.Sort).ToList
    End Get
  End Property

  ''' <summary>
  ''' Lists every specific culture the runtime reports, with its region codes and currency code,
  ''' ordered by culture display name.
  ''' </summary>
  Public Shared ReadOnly Property CultureDefList As IEnumerable(Of CultureDef)
    Get
      ' Built once per process, so the set reflects the culture data the runtime had when this
      ' property was first read.
      If m_CultureDefList Is Nothing Then
        m_CultureDefList = New List(Of CultureDef)
        ' SpecificCultures excludes neutral cultures such as "en", which have no region part for
        ' RegionInfo to read.
        For Each Culture As CultureInfo In CultureInfo.GetCultures(System.Globalization.CultureTypes.SpecificCultures)
          ' A specific culture name such as "en-GB" carries a region part, and RegionInfo is built
          ' from that name; there is no Try here, so an exception from this constructor reaches
          ' the caller.
          Dim Region As New RegionInfo(Culture.Name)
          m_CultureDefList.Add(New CultureDef(Culture.Name, Culture.DisplayName, Region.TwoLetterISORegionName, Region.ThreeLetterISORegionName, Region.ISOCurrencySymbol))
        Next
      End If
      ' The result is a deferred LINQ query over the cached list: nothing is sorted until the
      ' caller enumerates it, and every enumeration sorts again. The sequence is not a List, so
      ' callers have no way to add to the cache through it.
      Return m_CultureDefList.OrderBy(Function(x) x.CultureName)
    End Get
  End Property

  ''' <summary>
  ''' Builds one Country for each distinct three-letter region code among the specific cultures,
  ''' with the United Kingdom and the United States first and the rest in English-name order.
  ''' </summary>
  Public Shared ReadOnly Property ZendevioCountryList As List(Of Country)
    Get
      ' Both the grouping and the ordering happen only on this first build; later reads return the
      ' stored result unchanged.
      If m_ZendevioCountryList Is Nothing Then
        m_ZendevioCountryList = New List(Of Country)
        ' Keyed by the three-letter region code so that cultures sharing a region collapse into
        ' one entry. Assigning through the indexer overwrites instead of throwing on a duplicate
        ' key, so whichever culture for a region comes last supplies its RegionInfo.
        Dim CultureList As New Dictionary(Of String, RegionInfo)
        For Each Culture As CultureInfo In CultureInfo.GetCultures(System.Globalization.CultureTypes.SpecificCultures)
          ' A culture name that RegionInfo rejects throws here and is skipped, so one bad culture
          ' does not stop the rest of the list from being built.
          Try
            Dim Region As New RegionInfo(Culture.Name)
            CultureList(Region.ThreeLetterISORegionName) = Region
          Catch
            ' Ignore incomplete cultures
          End Try
        Next

        ' The sort key is a string. Real regions use their English name, while the special cases
        ' return keys chosen to land at fixed places: "0" and "1" sort before any letter, putting
        ' GBR and then USA at the top; "ZZZ" sorts after names such as Zimbabwe; and "CAR" and
        ' "LAT" place those two groups among the C and L names.
        For Each CultureRegion As KeyValuePair(Of String, RegionInfo) In CultureList.OrderBy(Function(x)
                                                                                               Select Case x.Key
                                                                                                 ' For the bottom northern hemisphere climate list, explicitly set USA first and GB before it
                                                                                                 Case "USA"
                                                                                                   Return "1"
                                                                                                 Case "GBR"
                                                                                                   Return "0"
                                                                                                 Case "001" ' World
                                                                                                   Return "ZZZ"
                                                                                                 Case "029" ' Carribbean
                                                                                                   Return "CAR"
                                                                                                 Case "419" ' Latin America
                                                                                                   Return "LAT"
                                                                                                 Case Else
                                                                                                   Return x.Value.EnglishName
                                                                                               End Select
                                                                                             End Function)
          ' These strings are compared character by character, and digits sort before "A", so a
          ' region whose two-letter name starts with a digit or another character below "A" is
          ' dropped, while every letter-coded region passes.
          If CultureRegion.Value.TwoLetterISORegionName >= "A" Then
            'filter out some dodgey ones or ones with weird characters
            m_ZendevioCountryList.Add(New Country(CultureRegion.Value.EnglishName, CultureRegion.Value.TwoLetterISORegionName, CultureRegion.Value.ThreeLetterISORegionName))
          End If
        Next
      End If
      ' Returns the cached list object itself, so changes a caller makes to it are seen by every
      ' later caller.
      Return m_ZendevioCountryList
    End Get
  End Property

  'Use new Zendevio translation languages
  Public Shared ReadOnly Property ZendevioLanguageList As List(Of Language)
    Get
      ' The list is built on first use by either language property, and LoadLanguages replaces the
      ' field as a whole.
      If m_ZendevioLanguageList Is Nothing Then
        LoadLanguages()
      End If
      ' Hands out the cached list itself rather than a copy, so entries a caller adds or removes
      ' persist for all later readers.
      Return m_ZendevioLanguageList
    End Get
  End Property

  ''' <summary>
  ''' Returns only the entries with Supported set to True, in table order: English, Spanish, French,
  ''' German and Chinese lead, followed by the supported ones from the alphabetical remainder, such
  ''' as Danish and Dutch.
  ''' </summary>
  Public Shared ReadOnly Property ZendevioSupportedLanguageList As List(Of Language)
    Get
      If m_ZendevioLanguageList Is Nothing Then
        LoadLanguages()
      End If
      ' Where plus ToList builds a new list on each read, so unlike ZendevioLanguageList, the
      ' result can be changed without touching the cache.
      Return m_ZendevioLanguageList.Where(Function(X) X.Supported).ToList
    End Get
  End Property

  ''' <summary>
  ''' Fills the language cache from the literal table below. Nothing sorts it afterwards, so the
  ''' table order is what callers see: the five leading supported languages first, then the
  ''' remainder alphabetically by English name, with Supported marked per entry.
  ''' </summary>
  Private Shared Sub LoadLanguages()

    ' ChrW(&HA0) inserts no-break spaces into one English name, and ChrW(&H200E), the Unicode
    ' left-to-right mark, follows native names that end in right-to-left script, so that text
    ' placed after them is not drawn into the right-to-left run.
    m_ZendevioLanguageList = New List(Of Language) From {
      New Language(True, "English", "English", "en", "eng"),
      New Language(True, "Spanish, Castilian", "Español", "es", "spa"),
      New Language(True, "French", "français, langue française", "fr", "fra"),
      New Language(True, "German", "Deutsch", "de", "deu"),
      New Language(True, "Chinese", "中文 (Zhōngwén), 汉语, 漢語", "zh", "zho"),
      New Language(False, "Abkhazian", "аҧсуа бызшәа, аҧсшәа", "ab", "abk"),
      New Language(False, "Afar", "Afaraf", "aa", "aar"),
      New Language(False, "Afrikaans", "Afrikaans", "af", "afr"),
      New Language(False, "Akan", "Akan", "ak", "aka"),
      New Language(False, "Albanian", "Shqip", "sq", "sqi"),
      New Language(False, "Amharic", "አማርኛ", "am", "amh"),
      New Language(False, "Arabic", "العربية", "ar", "ara"),
      New Language(False, "Aragonese", "aragonés", "an", "arg"),
      New Language(False, "Armenian", "Հայերեն", "hy", "hye"),
      New Language(False, "Assamese", "অসমীয়া", "as", "asm"),
      New Language(False, "Avaric", "авар мацӀ, магӀарул мацӀ", "av", "ava"),
      New Language(False, "Avestan", "avesta", "ae", "ave"),
      New Language(False, "Aymara", "aymar aru", "ay", "aym"),
      New Language(False, "Azerbaijani", "azərbaycan dili", "az", "aze"),
      New Language(False, "Bambara", "bamanankan", "bm", "bam"),
      New Language(False, "Bashkir", "башҡорт теле", "ba", "bak"),
      New Language(False, "Basque", "euskara, euskera", "eu", "eus"),
      New Language(False, "Belarusian", "беларуская мова", "be", "bel"),
      New Language(False, "Bengali", "বাংলা", "bn", "ben"),
      New Language(False, "Bihari languages", "भोजपुरी", "bh", "bih"),
      New Language(False, "Bislama", "Bislama", "bi", "bis"),
      New Language(False, "Bosnian", "bosanski jezik", "bs", "bos"),
      New Language(False, "Breton", "brezhoneg", "br", "bre"),
      New Language(False, "Bulgarian", "български език", "bg", "bul"),
      New Language(False, "Burmese", "ဗမာစာ", "my", "mya"),
      New Language(False, "Catalan, Valencian", "català, valencià", "ca", "cat"),
      New Language(False, "Central Khmer", "ខ្មែរ, ខេមរភាសា, ភាសាខ្មែរ", "km", "khm"),
      New Language(False, "Chamorro", "Chamoru", "ch", "cha"),
      New Language(False, "Chechen", "нохчийн мотт", "ce", "che"),
      New Language(False, "Chichewa, Chewa, Nyanja", "chiCheŵa, chinyanja", "ny", "nya"),
      New Language(False, "Church" & ChrW(&HA0) & "Slavic, Old Slavonic, Church Slavonic, Old Bulgarian, Old" & ChrW(&HA0) & "Church" & ChrW(&HA0) & "Slavonic", "ѩзыкъ словѣньскъ", "cu", "chu"),
      New Language(False, "Chuvash", "чӑваш чӗлхи", "cv", "chv"),
      New Language(False, "Cornish", "Kernewek", "kw", "cor"),
      New Language(False, "Corsican", "corsu, lingua corsa", "co", "cos"),
      New Language(False, "Cree", "ᓀᐦᐃᔭᐍᐏᐣ", "cr", "cre"),
      New Language(False, "Croatian", "hrvatski jezik", "hr", "hrv"),
      New Language(False, "Czech", "čeština, český jazyk", "cs", "ces"),
      New Language(True, "Danish", "dansk", "da", "dan"),
      New Language(False, "Divehi, Dhivehi, Maldivian", "ދިވެހި", "dv", "div"),
      New Language(True, "Dutch, Flemish", "Nederlands, Vlaams", "nl", "nld"),
      New Language(False, "Dzongkha", "རྫོང་ཁ", "dz", "dzo"),
      New Language(False, "Esperanto", "Esperanto", "eo", "epo"),
      New Language(True, "Estonian", "eesti, eesti keel", "et", "est"),
      New Language(False, "Ewe", "Eʋegbe", "ee", "ewe"),
      New Language(False, "Faroese", "føroyskt", "fo", "fao"),
      New Language(False, "Fijian", "vosa Vakaviti", "fj", "fij"),
      New Language(True, "Finnish", "suomi, suomen kieli", "fi", "fin"),
      New Language(False, "Fulah", "Fulfulde, Pulaar, Pular", "ff", "ful"),
      New Language(False, "Gaelic, Scottish Gaelic", "Gàidhlig", "gd", "gla"),
      New Language(False, "Galician", "Galego", "gl", "glg"),
      New Language(False, "Ganda", "Luganda", "lg", "lug"),
      New Language(False, "Georgian", "ქართული", "ka", "kat"),
      New Language(False, "Greek, Modern (1453-)", "ελληνικά", "el", "ell"),
      New Language(False, "Guarani", "Avañe'ẽ", "gn", "grn"),
      New Language(False, "Gujarati", "ગુજરાતી", "gu", "guj"),
      New Language(False, "Haitian, Haitian Creole", "Kreyòl ayisyen", "ht", "hat"),
      New Language(False, "Hausa", "(Hausa) هَوُسَ", "ha", "hau"),
      New Language(False, "Hebrew", "עברית", "he", "heb"),
      New Language(False, "Herero", "Otjiherero", "hz", "her"),
      New Language(True, "Hindi", "हिन्दी, हिंदी", "hi", "hin"),
      New Language(False, "Hiri Motu", "Hiri Motu", "ho", "hmo"),
      New Language(False, "Hungarian", "magyar", "hu", "hun"),
      New Language(True, "Icelandic", "Íslenska", "is", "isl"),
      New Language(False, "Ido", "Ido", "io", "ido"),
      New Language(False, "Igbo", "Asụsụ Igbo", "ig", "ibo"),
      New Language(False, "Indonesian", "Bahasa Indonesia", "id", "ind"),
      New Language(False, "Interlingua (International Auxiliary Language Association)", "Interlingua", "ia", "ina"),
      New Language(False, "Interlingue, Occidental", "(originally:) Occidental, (after WWII:) Interlingue", "ie", "ile"),
      New Language(False, "Inuktitut", "ᐃᓄᒃᑎᑐᑦ", "iu", "iku"),
      New Language(False, "Inupiaq", "Iñupiaq, Iñupiatun", "ik", "ipk"),
      New Language(False, "Irish", "Gaeilge", "ga", "gle"),
      New Language(True, "Italian", "Italiano", "it", "ita"),
      New Language(True, "Japanese", "日本語 (にほんご)", "ja", "jpn"),
      New Language(False, "Javanese", "", "jv", "jav"),
      New Language(False, "Kalaallisut, Greenlandic", "kalaallisut, kalaallit oqaasii", "kl", "kal"),
      New Language(False, "Kannada", "ಕನ್ನಡ", "kn", "kan"),
      New Language(False, "Kanuri", "Kanuri", "kr", "kau"),
      New Language(False, "Kashmiri", "कश्मीरी, كشميري" & ChrW(&H200E), "ks", "kas"),
      New Language(False, "Kazakh", "қазақ тілі", "kk", "kaz"),
      New Language(False, "Kikuyu, Gikuyu", "Gĩkũyũ", "ki", "kik"),
      New Language(False, "Kinyarwanda", "Ikinyarwanda", "rw", "kin"),
      New Language(False, "Kirghiz, Kyrgyz", "Кыргызча, Кыргыз тили", "ky", "kir"),
      New Language(False, "Komi", "коми кыв", "kv", "kom"),
      New Language(False, "Kongo", "Kikongo", "kg", "kon"),
      New Language(False, "Korean", "한국어", "ko", "kor"),
      New Language(False, "Kuanyama, Kwanyama", "Kuanyama", "kj", "kua"),
      New Language(False, "Kurdish", "Kurdî, کوردی" & ChrW(&H200E), "ku", "kur"),
      New Language(False, "Lao", "ພາສາລາວ", "lo", "lao"),
      New Language(False, "Latin", "latine, lingua latina", "la", "lat"),
      New Language(False, "Latvian", "latviešu valoda", "lv", "lav"),
      New Language(False, "Limburgan, Limburger, Limburgish", "Limburgs", "li", "lim"),
      New Language(False, "Lingala", "Lingála", "ln", "lin"),
      New Language(False, "Lithuanian", "lietuvių kalba", "lt", "lit"),
      New Language(False, "Luba-Katanga", "Kiluba", "lu", "lub"),
      New Language(False, "Luxembourgish, Letzeburgesch", "Lëtzebuergesch", "lb", "ltz"),
      New Language(False, "Macedonian", "македонски јазик", "mk", "mkd"),
      New Language(False, "Malagasy", "fiteny malagasy", "mg", "mlg"),
      New Language(False, "Malay", "Bahasa Melayu, بهاس ملايو" & ChrW(&H200E), "ms", "msa"),
      New Language(False, "Malayalam", "മലയാളം", "ml", "mal"),
      New Language(False, "Maltese", "Malti", "mt", "mlt"),
      New Language(False, "Manx", "Gaelg, Gailck", "gv", "glv"),
      New Language(False, "Maori", "te reo Māori", "mi", "mri"),
      New Language(False, "Marathi", "मराठी", "mr", "mar"),
      New Language(False, "Marshallese", "Kajin M̧ajeļ", "mh", "mah"),
      New Language(False, "Mongolian", "Монгол хэл", "mn", "mon"),
      New Language(False, "Nauru", "Dorerin Naoero", "na", "nau"),
      New Language(False, "Navajo, Navaho", "Diné bizaad", "nv", "nav"),
      New Language(False, "Ndonga", "Owambo", "ng", "ndo"),
      New Language(False, "Nepali", "नेपाली", "ne", "nep"),
      New Language(False, "North Ndebele", "isiNdebele", "nd", "nde"),
      New Language(False, "Northern Sami", "Davvisámegiella", "se", "sme"),
      New Language(True, "Norwegian", "Norsk", "no", "nor"),
      New Language(False, "Norwegian Bokmål", "Norsk Bokmål", "nb", "nob"),
      New Language(False, "Norwegian Nynorsk", "Norsk Nynorsk", "nn", "nno"),
      New Language(False, "Occitan", "occitan, lenga d'òc", "oc", "oci"),
      New Language(False, "Ojibwa", "ᐊᓂᔑᓈᐯᒧᐎᓐ", "oj", "oji"),
      New Language(False, "Oriya", "ଓଡ଼ିଆ", "or", "ori"),
      New Language(False, "Oromo", "Afaan Oromoo", "om", "orm"),
      New Language(False, "Ossetian, Ossetic", "ирон æвзаг", "os", "oss"),
      New Language(False, "Pali", "पालि, पाळि", "pi", "pli"),
      New Language(False, "Pashto, Pushto", "پښتو", "ps", "pus"),
      New Language(False, "Persian", "فارسی", "fa", "fas"),
      New Language(False, "Polish", "język polski, polszczyzna", "pl", "pol"),
      New Language(False, "Portuguese", "Português", "pt", "por"),
      New Language(True, "Punjabi, Panjabi", "ਪੰਜਾਬੀ, پنجابی" & ChrW(&H200E), "pa", "pan"),
      New Language(False, "Quechua", "Runa Simi, Kichwa", "qu", "que"),
      New Language(False, "Romanian, Moldavian, Moldovan", "Română", "ro", "ron"),
      New Language(False, "Romansh", "Rumantsch Grischun", "rm", "roh"),
      New Language(False, "Rundi", "Ikirundi", "rn", "run"),
      New Language(True, "Russian", "русский", "ru", "rus"),
      New Language(False, "Samoan", "gagana fa'a Samoa", "sm", "smo"),
      New Language(False, "Sango", "yângâ tî sängö", "sg", "sag"),
      New Language(False, "Sanskrit", "संस्कृतम्", "sa", "san"),
      New Language(False, "Sardinian", "sardu", "sc", "srd"),
      New Language(False, "Serbian", "српски језик", "sr", "srp"),
      New Language(False, "Shona", "chiShona", "sn", "sna"),
      New Language(False, "Sichuan Yi, Nuosu", "ꆈꌠ꒿ Nuosuhxop", "ii", "iii"),
      New Language(False, "Sindhi", "सिन्धी, سنڌي، سندھی" & ChrW(&H200E), "sd", "snd"),
      New Language(False, "Sinhala, Sinhalese", "සිංහල", "si", "sin"),
      New Language(False, "Slovak", "Slovenčina, Slovenský Jazyk", "sk", "slk"),
      New Language(False, "Slovenian", "Slovenski Jezik, Slovenščina", "sl", "slv"),
      New Language(False, "Somali", "Soomaaliga, af Soomaali", "so", "som"),
      New Language(False, "South Ndebele", "isiNdebele", "nr", "nbl"),
      New Language(False, "Southern Sotho", "Sesotho", "st", "sot"),
      New Language(False, "Sundanese", "Basa Sunda", "su", "sun"),
      New Language(False, "Swahili", "Kiswahili", "sw", "swa"),
      New Language(False, "Swati", "SiSwati", "ss", "ssw"),
      New Language(True, "Swedish", "Svenska", "sv", "swe"),
      New Language(False, "Tagalog", "Wikang Tagalog", "tl", "tgl"),
      New Language(False, "Tahitian", "Reo Tahiti", "ty", "tah"),
      New Language(False, "Tajik", "тоҷикӣ, toçikī, تاجیکی" & ChrW(&H200E), "tg", "tgk"),
      New Language(False, "Tamil", "தமிழ்", "ta", "tam"),
      New Language(False, "Tatar", "татар теле, tatar tele", "tt", "tat"),
      New Language(False, "Telugu", "తెలుగు", "te", "tel"),
      New Language(False, "Thai", "ไทย", "th", "tha"),
      New Language(False, "Tibetan", "བོད་ཡིག", "bo", "bod"),
      New Language(False, "Tigrinya", "ትግርኛ", "ti", "tir"),
      New Language(False, "Tonga (Tonga Islands)", "Faka Tonga", "to", "ton"),
      New Language(False, "Tsonga", "Xitsonga", "ts", "tso"),
      New Language(False, "Tswana", "Setswana", "tn", "tsn"),
      New Language(False, "Turkish", "Türkçe", "tr", "tur"),
      New Language(False, "Turkmen", "Türkmen, Түркмен", "tk", "tuk"),
      New Language(False, "Twi", "Twi", "tw", "twi"),
      New Language(False, "Uighur, Uyghur", "ئۇيغۇرچە" & ChrW(&H200E) & ", Uyghurche", "ug", "uig"),
      New Language(False, "Ukrainian", "Українська", "uk", "ukr"),
      New Language(False, "Urdu", "اردو", "ur", "urd"),
      New Language(False, "Uzbek", "Oʻzbek, Ўзбек, أۇزبېك" & ChrW(&H200E), "uz", "uzb"),
      New Language(False, "Venda", "Tshivenḓa", "ve", "ven"),
      New Language(False, "Vietnamese", "Tiếng Việt", "vi", "vie"),
      New Language(False, "Volapük", "Volapük", "vo", "vol"),
      New Language(False, "Walloon", "Walon", "wa", "wln"),
      New Language(True, "Welsh", "Cymraeg", "cy", "cym"),
      New Language(False, "Western Frisian", "Frysk", "fy", "fry"),
      New Language(False, "Wolof", "Wollof", "wo", "wol"),
      New Language(False, "Xhosa", "isiXhosa", "xh", "xho"),
      New Language(False, "Yiddish", "ייִדיש", "yi", "yid"),
      New Language(False, "Yoruba", "Yorùbá", "yo", "yor"),
      New Language(False, "Zhuang, Chuang", "Saɯ cueŋƅ, Saw cuengh", "za", "zha"),
      New Language(False, "Zulu", "isiZulu", "zu", "zul")
    }


  End Sub

  ''' <summary>
  ''' Get the full list of currencies
  ''' </summary>
  ''' <returns>List of currencies</returns>
  Public Shared ReadOnly Property CurrencyList As List(Of Currency)
    Get
      ' Built once: one Currency for each distinct region of the specific cultures, in the order
      ' the query yields them.
      If m_CurrencyList Is Nothing Then
        ' Assigned before the loop fills it, so from here on the property no longer rebuilds the
        ' list.
        m_CurrencyList = New List(Of Currency)
        'Below iterates over all of the countries (regions) to find the corresponding local currencies
        Dim regions = CultureInfo.GetCultures(System.Globalization.CultureTypes.SpecificCultures) _
            .Select(Function(culture) New RegionInfo(culture.Name)) _
            .Distinct() _
            .Select(Function(region) New With {
                    .Code = region.ISOCurrencySymbol,
                    .Description = region.CurrencyEnglishName,
                    .CurrencySymbol = region.ISOCurrencySymbol,
                    .GeoId = region.GeoId})
        ' Distinct in the query above relies on RegionInfo equality, which compares region names,
        ' so two cultures of the same region give one entry. Several regions still share a
        ' currency, so codes such as EUR occur many times in the result. Code and Symbol both come
        ' from ISOCurrencySymbol and hold the same three-letter text.
        For Each country In regions
          ' FirstOrDefault over KeyValuePair returns the structure's default when no key matches,
          ' and that default's Value is Nothing, so a currency missing from ISOCurrencyList gets
          ' ISOCode Nothing instead of an exception. A match such as "EUR" yields "978". Each
          ' region scans the table from its start.
          m_CurrencyList.Add(New Currency(country.Code, country.Description, country.CurrencySymbol, CStr(country.GeoId), ISOCurrencyList.Where(Function(x) x.Key = country.Code).FirstOrDefault.Value))
        Next
      End If
      ' Returns the cached list itself, so any change a caller makes is visible to every later
      ' caller.
      Return m_CurrencyList
    End Get
  End Property

End Class
