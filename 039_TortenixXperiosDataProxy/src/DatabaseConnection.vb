' Wraps a SQLite connection taken from LocalDatabase.GetConnection when the object is created, and
' registers scalar SQL functions on it that hand their arguments to PupilModel calculations.
' Queries can then work out school year, year description, age and month differences in SQL.
' DefineFunctions must run before any statement uses these function names. Dispose hands the
' connection back to LocalDatabase.ReleaseConnection.
Imports Tortenix.Xperios.Models

Public Class DatabaseConnection
    Implements IDisposable

    Private disposedValue As Boolean

    Public Property Connection As Microsoft.Data.Sqlite.SqliteConnection = LocalDatabase.GetConnection

    Public Sub DefineFunctions()

        ' The type arguments list the SQL arguments in order and then the result type, so SQL
        ' calls must pass arguments in the order of the parameters below. The final True marks
        ' each function as deterministic.
        Connection.CreateFunction(Of Integer, Integer, Integer, Integer, Date, Date?, Integer, Integer)("fnc_PupilSchoolYear", AddressOf Fnc_PupilSchoolYear, True)
        Connection.CreateFunction(Of Integer, Integer, Integer, Integer, Integer, Date, Date?, Integer, String)("fnc_PupilSchoolYearDsc", AddressOf Fnc_PupilSchoolYearDsc, True)

        Connection.CreateFunction(Of Date, Date?, Integer)("fnc_PupilAge", AddressOf Fnc_PupilAge, True)
        Connection.CreateFunction(Of Date?, Date?, Integer)("fnc_MonthsDiff", AddressOf Fnc_MonthsDiff, True)

    End Sub

    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                ' The connection is released only on an explicit Dispose. There is no finalizer,
                ' so an undisposed instance never returns it.
                LocalDatabase.ReleaseConnection(Connection)
            End If
            Me.disposedValue = True
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(disposing:=True)
        GC.SuppressFinalize(Me)
    End Sub

    Private Shared Function Fnc_PupilSchoolYear(StartAcademicYearMonth As Integer, StartSchoolYearMonth As Integer, StartSchoolAge As Integer, EndSchoolAge As Integer, AsAtDate As Date, DOB As Date?, SchoolYearOffset As Integer) As Integer
        ' CByte throws OverflowException for values outside 0 to 255, so SQL must pass month and
        ' age values in that range.
        Return PupilModel.SchoolYear(CByte(StartAcademicYearMonth), CByte(StartSchoolYearMonth), DOB, SchoolYearOffset, StartSchoolAge, AsAtDate)
    End Function

    Private Shared Function Fnc_PupilSchoolYearDsc(EducationSystem As Integer, StartAcademicYearMonth As Integer, StartSchoolYearMonth As Integer, StartSchoolAge As Integer, EndSchoolAge As Integer, AsAtDate As Date, DOB As Date?, SchoolYearOffset As Integer) As String
        Return PupilModel.SchoolYearDsc(CType(EducationSystem, ConfigurationModel.EducationSystemEnum), CByte(StartAcademicYearMonth), CByte(StartSchoolYearMonth), CByte(StartSchoolAge), DOB, SchoolYearOffset, AsAtDate)
    End Function

    Private Shared Function Fnc_PupilAge(AsAtDate As Date, DOB As Date?) As Integer
        Return PupilModel.Age(DOB, AsAtDate)
    End Function

    Private Shared Function Fnc_MonthsDiff(FromDate As Date?, ToDate As Date?) As Integer
        Dim m As Integer
        If Not FromDate.HasValue Then
            m = 0
        Else
            If Not ToDate.HasValue Then
                ' A missing end date counts up to today's local date.
                ToDate = Now.Date
            End If
            ' A reversed range gives 0, never a negative count.
            If ToDate < FromDate Then
                m = 0
            Else
                ' Counts the whole calendar months from the start date to the end date. For
                ' example, 15 Jan to 20 Mar is 2 months, and 1 Feb to 1 Mar is 1 month.
                Dim f As Date = FromDate.Value
                Dim t As Date = ToDate.Value
                ' Across a year boundary, Dec 2023 to Jan 2024 gives 12 + (1 - 12) = 1.
                m = (t.Year - f.Year) * 12 + (t.Month - f.Month)
                If t.Day < f.Day Then m -= 1
            End If
        End If
        Return m
    End Function
End Class
