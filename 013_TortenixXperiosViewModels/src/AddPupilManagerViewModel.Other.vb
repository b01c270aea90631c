Imports System.Collections.ObjectModel
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class AddPupilManagerViewModel
            ' Each pupil is added and committed on its own. An error exits the whole method,
            ' so pupils before it stay committed, later ones are not added, and the refresh at
            ' the end is skipped.
            Using parser As New DiaryManager
                Dim addParserResult = parser.AddPupilToDiary(LKDiaryModelList, ActivityPlanYearViewModel.ActivityPlanViewModel.VenueID_ContactName, ActivityPlanDsc, tuitionApplicantViewModel.TuitionApplicant)
                If Not addParserResult.Success Then
                    DisplayErrorMessage("Add Pupils", "An error occurred when adding the pupil to the diary: " & addParserResult.ErrorContext.Message, True)
                    Exit Sub
                End If
                For Each diaryModel In addParserResult.ModelList
                    ' Every diary row returned for this pupil gets the pupil's teaching group
                    ' name.
                    diaryModel.TeachingGroup = pupil.TeachingGroup_DisplayName
                Next
                Dim commitResult = ActivityPlanYearViewModel.ActivityPlanViewModel.CurrentActivityPlanYearViewModel.CommitDiaryChanges(addParserResult.ModelList)
                If Not commitResult.Success Then
                    DisplayErrorMessage("Add Pupils", "An error occurred when committing the diary changes: " & commitResult.ErrorContext.Message, True)
                    Exit Sub
                End If
            End Using
        Dim ImportSchoolBilledPupilsWBViewModel As ISpreadsheetImportViewModel = Nothing
        For Each models As IImportModel In Await CurrentSpreadsheetImportViewModel.ImportSpreadsheetAsync(Filename, "par_ImportExcelTermTime_School_Billed_Pupils", "Tuition_Applicant_And_Pupil")
            ' DirectCast throws if the import yields any other model type.
            Dim pupilWB As SchoolBilledPupilsWB = DirectCast(models, SchoolBilledPupilsWB)

            Dim pupil As New AddPupilViewModel(Me)
            Dim iSubject = SubjectLK.Where(Function(x) x.SubjectDsc = pupilWB.Subject).FirstOrDefault
            If iSubject Is Nothing Then
                ' An unmatched subject, gender or teaching group is stored as Guid.Empty
                ' rather than Nothing.
                pupil.Subject = Guid.Empty
            Else
                pupil.Subject = iSubject.ID
            End If
            ' Gender is matched by prefix, so a single letter such as "M" picks the first
            ' gender whose description starts with it, in GenderLK order. This searches the
            ' full GenderLK, not only the category 10 entries the picker offers.
            ' String.StartsWith throws if the cell value is Nothing.
            Dim iGender = GenderLK.Where(Function(x) x.GenderDsc.StartsWith(pupilWB.Gender)).FirstOrDefault
            If iGender Is Nothing Then
                pupil.Gender = Guid.Empty
            Else
                pupil.Gender = iGender.ID
            End If
            Dim iTeachingGroup = TeachingGroupLK.Where(Function(x) x.TeachingGroupDsc = pupilWB.TeachingGroup).FirstOrDefault
            If iTeachingGroup Is Nothing Then
                pupil.TeachingGroup = Guid.Empty
            Else
                pupil.TeachingGroup = iTeachingGroup.ID
            End If
            ' School years are matched on their display text, not their key. A row whose text
            ' matches no entry gets the default pair, which has key 0 and text Nothing.
            Dim iSchoolYear = pupil.AvailableSchoolYearsLK.Where(Function(x) x.Value = pupilWB.SchoolYear).FirstOrDefault
            pupil.FirstName = pupilWB.FirstName
            pupil.LastName = pupilWB.LastName
            pupil.SchoolClass = pupilWB.SchoolClass
            ' When the row has a DOB, the DOB setter below replaces this spreadsheet school
            ' year with the one derived from the DOB. When the row has no DOB, the setter sees
            ' no change and the spreadsheet year stays. Swapping these two lines changes which
            ' value wins.
            pupil.SchoolYear_SchoolYearLK = iSchoolYear
            ' DOB_IsChecked is not set here, so it stays False for an imported pupil even when
            ' a DOB arrives.
            pupil.DOB = pupilWB.DOB
            pupil.LessonType = pupilWB.LessonType
            AddPupilList.Add(pupil)
            ' Holds the parent of the last row read, and stays Nothing when the sheet yields
            ' no rows.
            ImportSchoolBilledPupilsWBViewModel = pupilWB.ParentViewModel
        Next
        Modified = True
        ' The list change is posted to the UI thread because rows may have been added after an
        ' await.
        Bootstrapper.UIThread_Context.Post(AddressOf MyBase.RaisePropertyChanged, "AddPupilList")
        Await ImportSchoolBilledPupilsWBViewModel?.CheckForImportCompletedAsync()

End Class
