Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ScheduleViewModel
    ''' <summary>
    ''' Loads only while the shared list is empty, so a later call returns a new reply without
    ''' reloading anything. On a failed lookup nothing has been added yet, so the next call
    ''' tries again.
    ''' </summary>
    Public Shared Async Function LoadBankHolidaysAsync() As Task(Of ServerReplyContext)

        ' Any existing entry skips the whole load, including the generated years.
        If XperiosViewModel.BankHolidayModelList.Count = 0 Then
            'No bank holidays locked down yet - Load Data

            Using BankHolidayProxy As New BankHolidayProxy
                Dim ListBankHolidayReply = Await BankHolidayProxy.BankHolidayLookupAsync("")

                If Not ListBankHolidayReply.Success Then
                    Dim ServerReply As New ServerReplyContext
                    ServerReply.SetError(ListBankHolidayReply.ErrorContext, "")
                    Return ServerReply
                End If

                ' Both ends are inclusive, so holidays falling exactly on AcademicYearStart or
                ' AcademicYearEnd are kept.
                For Each BH As LKBankHolidayModel In ListBankHolidayReply.ModelList.Where(Function(x) x.HolidayDate >= XperiosViewModel.AcademicYearStart AndAlso x.HolidayDate <= XperiosViewModel.AcademicYearEnd)
                    XperiosViewModel.BankHolidayModelList.Add(New Models.BankHolidayModel With {.BankHoliday = BH.ID, .HolidayDate = BH.HolidayDate})
                Next
            End Using

            ' Generated dates skip the academic-year filter and are not checked against dates
            ' already added. Each one gets a new Guid rather than a looked-up ID.
            For Each BankHolidayDate As Date In DiaryManager.BankHolidayDates(CType(XperiosViewModel.CurrentConfiguration.EducationSystem, Models.ConfigurationModel.EducationSystemEnum), 2021)
                XperiosViewModel.BankHolidayModelList.Add(New Models.BankHolidayModel With {.BankHoliday = Guid.NewGuid, .HolidayDate = BankHolidayDate})
            Next
            For Each BankHolidayDate As Date In DiaryManager.BankHolidayDates(CType(XperiosViewModel.CurrentConfiguration.EducationSystem, Models.ConfigurationModel.EducationSystemEnum), 2022)
                XperiosViewModel.BankHolidayModelList.Add(New Models.BankHolidayModel With {.BankHoliday = Guid.NewGuid, .HolidayDate = BankHolidayDate})
            Next
            For Each BankHolidayDate As Date In DiaryManager.BankHolidayDates(CType(XperiosViewModel.CurrentConfiguration.EducationSystem, Models.ConfigurationModel.EducationSystemEnum), 2023)
                XperiosViewModel.BankHolidayModelList.Add(New Models.BankHolidayModel With {.BankHoliday = Guid.NewGuid, .HolidayDate = BankHolidayDate})
            Next
            For Each BankHolidayDate As Date In DiaryManager.BankHolidayDates(CType(XperiosViewModel.CurrentConfiguration.EducationSystem, Models.ConfigurationModel.EducationSystemEnum), 2024)
                XperiosViewModel.BankHolidayModelList.Add(New Models.BankHolidayModel With {.BankHoliday = Guid.NewGuid, .HolidayDate = BankHolidayDate})
            Next
            For Each BankHolidayDate As Date In DiaryManager.BankHolidayDates(CType(XperiosViewModel.CurrentConfiguration.EducationSystem, Models.ConfigurationModel.EducationSystemEnum), 2025)
                XperiosViewModel.BankHolidayModelList.Add(New Models.BankHolidayModel With {.BankHoliday = Guid.NewGuid, .HolidayDate = BankHolidayDate})
            Next
        End If

        Return New ServerReplyContext
    End Function


End Class
