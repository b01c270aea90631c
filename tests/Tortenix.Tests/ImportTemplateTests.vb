Imports Infragistics.Documents.Excel
Imports Tortenix.Xperios.ViewModels
Imports Xunit

' The import sheet's columns: 030's SpreadsheetImportViewModel (which does not load under Mono, see
' ActivityPlanAndImportTests' pupil import) maps a column, by its heading in row 3, for every
' property of the sheet's record type but those whose Import attribute says InternalColumn, and
' stops with "Can't find column" where a heading is missing. So each template the program hands out
' for filling (SaveTemplateFile of DataImportViewModel, DatabaseManagerViewModel and
' AddPupilManagerViewModel copies it out of 013's resources) carries the name and version the reader
' checks and a heading for each such column, in the type's order. A V5 sheet row's parent (049's
' workbooks, e.g. StudyWB's cross reference) is first matched against the parents that earlier rows
' queued (ImportParent.FindMatch), and so is an Xperios row's (013's InstrumentWB, SchoolActivityWB,
' GroupWB).
Public Class ImportTemplateTests

    <Fact>
    Public Sub EachImportTemplateHeadsEveryColumnItsSheetReads()
        ' Each template with the sheet name and record type its reader is given (the register
        ' step's PupilTemplate is read as the wizard's Activity sheet).
        Dim Templates = {("TeacherTemplate.xlsx", "Teachers", GetType(TeacherWB)), ("ActivityTemplate.xlsx", "Activity", GetType(PupilActivityWB)),
            ("PupilTemplate.xlsx", "Activity", GetType(PupilActivityWB)), ("InstrumentTemplate.xlsx", "Instruments", GetType(InstrumentWB)),
            ("GroupMembershipTemplate.xlsx", "Groups", GetType(GroupWB)), ("StudyTemplate.xlsx", "Study", GetType(StudyWB)),
            ("ProspectusTemplate.xlsx", "Prospectus", GetType(ProspectusWB)), ("SchoolTemplate.xlsx", "School", GetType(SchoolWB)),
            ("OrganisationTemplate.xlsx", "Organisation", GetType(OrganisationWB)),
            ("SchoolBilledPupilsTemplate.xlsx", "SchoolBilledPupils", GetType(SchoolBilledPupilsWB))}
        Dim Resources = GetType(DataImportViewModel).Assembly
        For Each Template In Templates
            Dim Sh As Worksheet
            Using Stream = Resources.GetManifestResourceStream(Resources.GetName.Name & "." & Template.Item1)
                Sh = Workbook.Load(Stream).Worksheets(0)
            End Using
            Dim Columns = Template.Item3.GetProperties.Where(Function(p) Not p.GetCustomAttributes(GetType(Import), True).Cast(Of Import).Any(Function(a) a.InternalColumn))
            Assert.Equal(Template.Item2, CStr(Sh.Rows(0).Cells(0).Value))
            Assert.Equal("V1.1", CStr(Sh.Rows(0).Cells(2).Value))
            Assert.Equal(Columns.Select(Function(p) p.Name), Sh.Rows(3).Cells.Select(Function(c) CStr(c.Value)))
        Next
    End Sub

    <Fact>
    Public Sub ARowWithNoParentFirstNameMatchesAQueuedParentKnownByAnInitial()
        Dim Queued As New Tortenix.ViewModels.ImportParent With {.Title = "Mrs", .FirstName = "J", .LastName = "Smith", .PrivateEmail = "smith@example.org"}

        Assert.True(Queued.FindMatch("Mrs", "", "Smith", "", "smith@example.org", "", ""))
    End Sub

    <Fact>
    Public Sub AnXperiosRowWithNoParentFirstNameMatchesAQueuedParentKnownByAnInitial()
        Dim Queued As New Tortenix.Xperios.ViewModels.ImportParent With {.Title = "", .FirstName = "J", .LastName = "Smith", .AddressLine1 = "4 Mill Lane"}

        Assert.True(Queued.FindMatch("", "", "Smith", "4 Mill Lane", "", "", ""))
    End Sub

End Class
