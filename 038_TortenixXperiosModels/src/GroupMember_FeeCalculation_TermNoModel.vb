' Describes one academic term for a group member's fee calculation: its number, description, term
' key, date range and optional break range. Each value is kept in a private field behind a plain
' property, and no property validates the dates or relates them to one another.
Imports System.Runtime.Serialization

Imports System.Text.Json.Serialization

Imports Tortenix.Xperios.Core

Public Class GroupMember_FeeCalculation_TermNoModel
  Inherits BaseModel

  ' Private members
  Private _Debtor As Guid? = Nothing
  ''' <summary>
  ''' TermNo is a Byte, so it holds 0 to 255 and starts at 0.
  ''' </summary>
  Private _TermNo As Byte = 0
  Private _AcademicYearNo As Integer = 0
  Private _AcademicYearTermDsc As String = ""
  ''' <summary>
  ''' AcademicYearTerm is a non-nullable Guid, unlike Debtor, so it can never be Nothing.
  ''' </summary>
  Private _AcademicYearTerm As Guid = Guid.Empty
  ''' <summary>
  ''' FromDate and ToDate are each set from Date.Now, the local clock, when the instance is built. A
  ''' new term therefore spans roughly its creation moment rather than an empty date, and the two
  ''' separate calls may differ by a few ticks.
  ''' </summary>
  Private _FromDate As Date = Date.Now
  Private _ToDate As Date = Date.Now
  ''' <summary>
  ''' The break dates stay Nothing until set, and nothing checks that they fall between FromDate and
  ''' ToDate.
  ''' </summary>
  Private _BreakFromDate As Date? = Nothing
  Private _BreakToDate As Date? = Nothing

  ' Public properties
  <DataMember()>
  Public Property Debtor As Guid?
    Get
      Return _Debtor
    End Get
    Set(value As Guid?)
      _Debtor = value
    End Set
  End Property
  <DataMember()>
  Public Property TermNo As Byte
    Get
      Return _TermNo
    End Get
    Set(value As Byte)
      _TermNo = value
    End Set
  End Property
  <DataMember()>
  Public Property AcademicYearNo As Integer
    Get
      Return _AcademicYearNo
    End Get
    Set(value As Integer)
      _AcademicYearNo = value
    End Set
  End Property
  <DataMember()>
  Public Property AcademicYearTermDsc As String
    Get
      Return _AcademicYearTermDsc
    End Get
    Set(value As String)
      _AcademicYearTermDsc = value
    End Set
  End Property
  <DataMember()>
  Public Property AcademicYearTerm As Guid
    Get
      Return _AcademicYearTerm
    End Get
    Set(value As Guid)
      _AcademicYearTerm = value
    End Set
  End Property
  <DataMember()>
  Public Property FromDate As Date
    Get
      Return _FromDate
    End Get
    Set(value As Date)
      _FromDate = value
    End Set
  End Property
  <DataMember()>
  Public Property ToDate As Date
    Get
      Return _ToDate
    End Get
    Set(value As Date)
      _ToDate = value
    End Set
  End Property
  <DataMember()>
  Public Property BreakFromDate As Date?
    Get
      Return _BreakFromDate
    End Get
    Set(value As Date?)
      _BreakFromDate = value
    End Set
  End Property
  <DataMember()>
  Public Property BreakToDate As Date?
    Get
      Return _BreakToDate
    End Get
    Set(value As Date?)
      _BreakToDate = value
    End Set
  End Property

End Class
