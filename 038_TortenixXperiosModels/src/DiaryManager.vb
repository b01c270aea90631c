Imports Tortenix.Xperios.Core

''' <summary>
''' The schedule manager that diary changes go through before they are written: it builds a
''' pupil's diary entries from the sessions they join, and gives the public holidays of an
''' education system, which schedules skip.
''' </summary>
Public Class DiaryManager
    Implements IDisposable

    ''' <summary>
    ''' A pupil's own entry for each session of MasterDiaries (the sessions of the venue's plan
    ''' year), owned by PupilActivityID, at the same time, term and session number, described as
    ''' ActivityPlanDsc at VenueName. The entries are new: the caller commits and saves them.
    ''' </summary>
    Public Function AddPupilToDiary(MasterDiaries As List(Of LKDiaryModel), VenueName As String, ActivityPlanDsc As String, PupilActivityID As Guid) As ServerModelListReplyContext(Of DiaryModel)
        Dim Reply As New ServerModelListReplyContext(Of DiaryModel)
        Try
            For Each Session In MasterDiaries.OrderBy(Function(x) x.SessionNo)
                Reply.ModelList.Add(New DiaryModel With {.DiaryID = Guid.NewGuid, .Owner = PupilActivityID, .TuitionApplicant = PupilActivityID,
                                    .Subject = ActivityPlanDsc, .Location = VenueName, .SubLocation = Session.SubLocation,
                                    .Description = ActivityPlanDsc & " at " & VenueName, .ContactCategory = XperiosEnums.ContactCategoryEnum.Pupil,
                                    .ActivityPlanYear = Session.ActivityPlanYear, .AcademicYear = Session.AcademicYear, .AcademicYearTerm = Session.AcademicYearTerm,
                                    .SessionNo = Session.SessionNo, .DiaryEntryType = "S", .Duration = Session.Duration, .StartDateTime = Session.StartDateTime,
                                    .VenueRoom = Session.VenueRoom, .MakeUp = Session.MakeUp})
            Next
        Catch ex As Exception
            Reply.SetError("Add Pupil To Diary", ex, "AddPupilToDiary", "")
        End Try
        Return Reply
    End Function

    ''' <summary>
    ''' The public holidays of the academic year AcademicYearNo (1 September of that year to 31
    ''' August of the next) for the education system, on the days they are kept, from the
    ''' PublicHoliday package's calendar of that country (England and Wales for English).
    ''' </summary>
    Public Shared Function BankHolidayDates(EducationSystem As ConfigurationModel.EducationSystemEnum, AcademicYearNo As Integer) As List(Of Date)
        Dim YearStart As New Date(AcademicYearNo, 9, 1)
        Dim YearEnd As New Date(AcademicYearNo + 1, 8, 31)
        Dim Calendar As PublicHoliday.IPublicHolidays
        Select Case EducationSystem
            Case ConfigurationModel.EducationSystemEnum.Scottish
                Calendar = New PublicHoliday.UKBankHoliday(PublicHoliday.UKBankHoliday.UkCountries.Scotland)
            Case ConfigurationModel.EducationSystemEnum.NI
                Calendar = New PublicHoliday.UKBankHoliday(PublicHoliday.UKBankHoliday.UkCountries.NorthernIreland)
            Case ConfigurationModel.EducationSystemEnum.Eire
                Calendar = New PublicHoliday.IrelandPublicHoliday
            Case ConfigurationModel.EducationSystemEnum.USA
                Calendar = New PublicHoliday.USAPublicHoliday
            Case Else
                Calendar = New PublicHoliday.UKBankHoliday(PublicHoliday.UKBankHoliday.UkCountries.England)
        End Select
        ' A holiday kept in the year before its own (New Year's Day on 31 December) comes in both
        ' years' lists.
        Return {AcademicYearNo, AcademicYearNo + 1}.SelectMany(Function(y) Calendar.PublicHolidays(y)).
            Where(Function(d) d >= YearStart AndAlso d <= YearEnd).Distinct.OrderBy(Function(d) d).ToList
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub

End Class
