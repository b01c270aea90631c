' Wraps a SQLite connection taken from LocalDatabase and hands it back to LocalDatabase when
' disposed. After construction, DefineFunctions registers scalar SQL functions on that connection
' so that queries can compute pupil school years, ages, month spans and nationality text. Each
' function forwards its SQL arguments to PupilModel or Culture, except the month span, which is
' computed here.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Models
Imports Zendevio.Models

Public Class DatabaseConnection : Implements IDisposable
  ''' <summary>
  ''' Set on the first Dispose, so repeated calls release the connection only once.
  ''' </summary>
  Private disposedValue As Boolean

  Public Property Connection As SqliteConnection

  Public Sub New()
    ' The connection is acquired here, and callers must dispose this object to give it back.
    Connection = LocalDatabase.GetConnection()
  End Sub

  ''' <summary>
  ''' These registrations apply only to this connection and must run before any SQL that calls these
  ''' names. In each generic list the final type is the function result, and the others are the SQL
  ''' arguments in order. The True flag marks each function as deterministic.
  ''' </summary>
  Public Sub DefineFunctions()
    Connection.CreateFunction(Of Integer, Integer, Integer, Integer, Date, Date?, Integer, Integer)("fnc_PupilSchoolYear", AddressOf Fnc_PupilSchoolYear, True)
    Connection.CreateFunction(Of Integer, Integer, Integer, Integer, Integer, Date, Date?, Integer, String)("fnc_PupilSchoolYearDsc", AddressOf Fnc_PupilSchoolYearDsc, True)
    Connection.CreateFunction(Of Date, Date?, Integer)("fnc_PupilAge", AddressOf Fnc_PupilAge, True)
    Connection.CreateFunction(Of Date?, Date?, Integer)("fnc_MonthsDiff", AddressOf Fnc_MonthsDiff, True)
    Connection.CreateFunction(Of String, String)("fnc_Nationality", AddressOf Fnc_Nationality, True)

  End Sub

  Protected Overridable Sub Dispose(disposing As Boolean)
    If Not disposedValue Then
      If disposing Then
        ' Only the disposing path releases the connection. A call with disposing False just marks
        ' the object disposed.
        LocalDatabase.ReleaseConnection(Connection)
      End If

      disposedValue = True
    End If
  End Sub

  Public Sub Dispose() Implements IDisposable.Dispose
    ' Do not change this code. Put cleanup code in 'Dispose(disposing As Boolean)' method
    Dispose(disposing:=True)
    GC.SuppressFinalize(Me)
  End Sub

#Region "SQL Functions"

  ''' <summary>
  ''' The SQL arguments arrive in the registered order and are passed on by name to
  ''' PupilModel.SchoolYear.
  ''' </summary>
  Private Shared Function Fnc_PupilSchoolYear(StartAcademicYearMonth As Integer, StartSchoolYearMonth As Integer, StartSchoolAge As Integer, EndSchoolAge As Integer, AsAtDate As Date, DOB As Date?, SchoolYearOffset As Integer) As Integer
    Return PupilModel.SchoolYear(StartAcademicYearMonth:=StartAcademicYearMonth, StartSchoolYearMonth:=StartSchoolYearMonth _
                                 , DOB:=DOB _
                                 , SchoolYearOffset:=SchoolYearOffset _
                                 , StartSchoolAge:=StartSchoolAge _
                                 , AsAtDate:=AsAtDate)
  End Function

  Private Shared Function Fnc_PupilSchoolYearDsc(EducationSystem As Integer, StartAcademicYearMonth As Integer, StartSchoolYearMonth As Integer, StartSchoolAge As Integer, EndSchoolAge As Integer, AsAtDate As Date, DOB As Date?, SchoolYearOffset As Integer) As String
    Return PupilModel.SchoolYearDsc(EducationSystem:=EducationSystem _
                                    , StartAcademicYearMonth:=StartAcademicYearMonth, StartSchoolYearMonth:=StartSchoolYearMonth _
                                    , StartSchoolAge:=StartSchoolAge, DOB:=DOB _
                                    , SchoolYearOffset:=SchoolYearOffset _
                                    , AsAtDate:=AsAtDate)
  End Function

  Private Shared Function Fnc_PupilAge(AsAtDate As Date, DOB As Date?) As Integer
    Return PupilModel.Age(DOB:=DOB _
                          , AsAtDate:=AsAtDate)
  End Function

  Private Shared Function Fnc_MonthsDiff(FromDate As Date?, ToDate As Date?) As Integer
    ' A null start date, such as a missing SQL value, yields 0 months.
    If Not FromDate.HasValue Then Return 0

    ' A null end date means today, with the time part dropped.
    Dim _toDate As Date = If(ToDate, Date.Now.Date)
    ' A ToDate earlier than FromDate gives 0.
    If _toDate < FromDate Then Return 0

    ' Counts the whole calendar months from the start date to the end date. For example,
    ' 15 Jan to 20 Mar is 2 months, and 1 Feb to 1 Mar is 1 month.
    Dim _fromDate As Date = FromDate.Value
    Dim _yearMonths As Integer = (_toDate.Year - _fromDate.Year) * 12 + (_toDate.Month - _fromDate.Month)
    If _toDate.Day < _fromDate.Day Then _yearMonths -= 1
    Return _yearMonths
  End Function

  Private Shared Function Fnc_Nationality(NationalityCode As String) As String
    Return Culture.GetNationalityDsc(NationalityCode)
  End Function

#End Region


End Class
