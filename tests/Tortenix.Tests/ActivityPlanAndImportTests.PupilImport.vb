Imports System.IO
Imports System.Runtime.Remoting.Messaging
Imports System.Runtime.Remoting.Proxies
Imports Infragistics.Documents.Excel
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels
Imports Bootstrapper = Tortenix.Core.ViewModels.Bootstrapper
Imports Xunit

' A partial of ActivityPlanAndImportTests, sharing its set-up: importing a pupil sheet in a plan's
' Add Pupil dialog. The dialog's Import File key reads the chosen sheet through the
' ISpreadsheetImportViewModel the program binds (ProcessImport, ProcessImportExcel) and lists a pupil
' for each row, its subject, gender and teaching group matched against the dialog's lookups. The
' program binds 030's SpreadsheetImportViewModel, which does not load under Mono: its base class
' SpreadsheetViewModel holds a field of the WPF control ucExcel, and Mono has no PresentationFramework,
' so making one throws TypeLoadException ("Could not load type of field
' 'Tortenix.Xperios.WPF.SpreadsheetViewModel:m_ucExcel' ... PresentationFramework"). So a test-side
' sheet reader (TestSheet) stands in for it: it reads the heading row and the rows below it of the
' sheet the test writes (the template's layout) into records of the type the dialog asks for.
Partial Public Class ActivityPlanAndImportTests

    <Fact>
    Public Async Function ImportedPupilSheetListsEachPupilWithItsLookupKeys() As Task
        Await PickDatabaseAsync(SignedIn:=True, Syncing:=True)
        Dim School = Await SeedSchoolAsync()
        Dim Plan As New ActivityPlanModel With {.ActivityPlanDsc = "Year 4 violin", .ServiceType = ServiceTypeID, .VenueID = School.ContactID,
            .Activity = ActivityID, .LedgerCode = LedgerCodeID, .StartDate = ThisYear.DefaultFirstSession}
        Dim PlanYear As New ActivityPlanYearModel With {.ActivityPlan = Plan.ActivityPlan, .AcademicYear = ThisYear.AcademicYear, .Frequency = "W",
            .Term1Sessions = 1, .Term1StartDate = ThisYear.DefaultFirstSession}
        Using Proxy As New ActivityPlanProxy
            Assert.True((Await Proxy.UpdateActivityPlanModelAsync(Plan)).Success)
        End Using
        Using Proxy As New ActivityPlanYearProxy
            Assert.True((Await Proxy.UpdateActivityPlanYearModelAsync(PlanYear)).Success)
        End Using
        ' The lookups a sheet's values are matched against.
        Dim Female As New GenderModel With {.GenderDsc = "Female"}
        Dim Male As New GenderModel With {.GenderDsc = "Male"}
        Using Proxy As New GenderProxy
            Assert.True((Await Proxy.UpdateGenderModelAsync(Female)).Success)
            Assert.True((Await Proxy.UpdateGenderModelAsync(Male)).Success)
        End Using
        Dim Music As New SubjectModel With {.SubjectDsc = "Music"}
        Using Proxy As New SubjectProxy
            Assert.True((Await Proxy.UpdateSubjectModelAsync(Music)).Success)
        End Using
        Dim Orchestra As New TeachingGroupModel With {.TeachingGroup = Guid.NewGuid, .TeachingGroupDsc = "Orchestra"}
        Using Proxy As New TeachingGroupProxy
            Assert.True((Await Proxy.UpdateTeachingGroupModelAsync(Orchestra)).Success)
        End Using
        Await SyncOnceAsync()
        CreateLocalTables()
        Dim Card = Await OpenScheduleAsync(School)
        Assert.True((Await Within("Load", Card.InitialiseDataloadAsync())).Success)
        Dim Schedule = Card.ActivityPlanViewModelCollection
        Dim Shown = Schedule.VmList.Single(Function(x) x.ActivityPlan = Plan.ActivityPlan)
        Await Schedule.SetCurrentListItemAsync(Shown)
        Await Shown.ActivityPlanYearViewModelCollection.SetCurrentListItemAsync(Assert.Single(Shown.ActivityPlanYearViewModelCollection.VmList))
        Assert.True((Await Within("AddPupil", Schedule.ProcessCommandAsync("AddPupil"))).CommandProcessed)
        Dim Dialog = Assert.IsType(Of AddPupilManagerViewModel)(Card.DisplayContainerViewModel.FlyinPanel.ViewModel)

        ' The sheet: the template's layout (its name and version, the headings in row 3, the pupils
        ' from row 5), with the subject, teaching group and class the dialog also reads. Ben's subject
        ' is none of the school's.
        Dim Book As New Workbook
        Dim Rows = Book.Worksheets.Add("SchoolBilledPupils").Rows
        Rows(0).Cells(0).Value = "SchoolBilledPupils"
        Rows(0).Cells(2).Value = "V1.1"
        Dim Sheet = {({"FirstName", "LastName", "Gender", "SchoolYear", "LessonType", "Subject", "TeachingGroup", "SchoolClass"}),
            ({"Ava", "Stone", "F", "4", "G", "Music", "Orchestra", "4B"}),
            ({"Ben", "Cole", "M", "5", "I", "Drama", "Orchestra", "5A"})}
        For Line = 0 To Sheet.Length - 1
            For Col = 0 To Sheet(Line).Length - 1
                Rows(If(Line = 0, 3, Line + 4)).Cells(Col).Value = Sheet(Line)(Col)
            Next
        Next
        Dim SheetFile = Path.Combine(Folder, "pupils.xlsx")
        Book.Save(SheetFile)
        Dim Reader As New TestSheet
        Bootstrapper.Bind(Of ISpreadsheetImportViewModel)(CType(Reader.GetTransparentProxy(), ISpreadsheetImportViewModel))
        Bootstrapper.Bind(Of IViewLoader)(CType(New SheetViews(SheetFile).GetTransparentProxy(), IViewLoader))

        Assert.True((Await Within("ImportFile", Dialog.ProcessCommandAsync("ImportFile"))).CommandProcessed)

        Assert.True(Platform.Messages.IsEmpty, String.Join(" | ", Platform.Messages))
        Assert.Equal(SheetFile, Reader.ImportedFile)
        Assert.True(Reader.Completed)
        Assert.True(Dialog.Modified)
        Dim Pupils = Dialog.AddPupilList.ToList()
        Assert.Equal({"Ava Stone", "Ben Cole"}, Pupils.Select(Function(x) x.FirstName & " " & x.LastName).ToArray())
        Dim Ava = Pupils(0), Ben = Pupils(1)
        Assert.Equal(Music.Subject, Ava.Subject)
        Assert.Equal(Female.Gender, Ava.Gender)
        Assert.Equal(Orchestra.TeachingGroup, Ava.TeachingGroup)
        Assert.Equal("Orchestra", Ava.TeachingGroup_DisplayName)
        Assert.Equal(4, Ava.SchoolYear)
        Assert.Equal("4B", Ava.SchoolClass)
        Assert.Equal("G", Ava.LessonType)
        Assert.Equal(AppGuid.Empty, Ben.Subject)
        Assert.Equal(Male.Gender, Ben.Gender)
        Assert.Equal(Orchestra.TeachingGroup, Ben.TeachingGroup)
        Assert.Equal(5, Ben.SchoolYear)
    End Function

    ''' <summary>
    ''' The sheet reader (030's SpreadsheetImportViewModel in the program): ImportSpreadsheetAsync
    ''' reads the file's heading row (row 3) and the rows from row 5 on into records of the
    ''' SpreadsheetDataType it was given, each knowing this reader as its ParentViewModel; the sheet's
    ''' other settings are taken and not used; any other call throws NotSupportedException.
    ''' </summary>
    Private Class TestSheet
        Inherits RealProxy

        Public ImportedFile As String
        Public Completed As Boolean
        Private DataType As Type

        Public Sub New()
            MyBase.New(GetType(ISpreadsheetImportViewModel))
        End Sub

        Public Overrides Function Invoke(Message As IMessage) As IMessage
            Dim Method = CType(Message, IMethodCallMessage)
            Dim Result As Object = Nothing
            Select Case Method.MethodName
                Case "set_Parent", "set_SpreadsheetName"
                Case "set_SpreadsheetDataType"
                    DataType = CType(Method.Args(0), Type)
                Case NameOf(ISpreadsheetImportViewModel.ImportSpreadsheetAsync)
                    ImportedFile = CStr(Method.Args(0))
                    Dim Sh = Workbook.Load(ImportedFile).Worksheets(0)
                    Dim Models As New List(Of IImportModel)
                    For Each Row In Sh.Rows.Where(Function(r) r.Index > 4)
                        Dim Model = CType(Activator.CreateInstance(DataType), ImportModelBase)
                        For Each Heading In Sh.Rows(3).Cells
                            If Row.Cells(Heading.ColumnIndex).Value IsNot Nothing Then DataType.GetProperty(CStr(Heading.Value)).SetValue(Model, Row.Cells(Heading.ColumnIndex).Value)
                        Next
                        Model.ParentViewModel = CType(GetTransparentProxy(), ISpreadsheetImportViewModel)
                        Models.Add(Model)
                    Next
                    Result = Task.FromResult(Models)
                Case NameOf(ISpreadsheetImportViewModel.CheckForImportCompletedAsync)
                    Completed = True
                    Result = Task.CompletedTask
                Case Else
                    Return New ReturnMessage(New NotSupportedException(Method.MethodName), Method)
            End Select
            Return New ReturnMessage(Result, Nothing, 0, Method.LogicalCallContext, Method)
        End Function
    End Class

    ''' <summary>
    ''' The views (030's ViewLoader in the program) as TestViews, where the user picks the given file
    ''' in the file dialog.
    ''' </summary>
    Private Class SheetViews
        Inherits RealProxy

        Private ReadOnly Picked As String

        Public Sub New(Picked As String)
            MyBase.New(GetType(IViewLoader))
            Me.Picked = Picked
        End Sub

        Public Overrides Function Invoke(Message As IMessage) As IMessage
            Dim Method = CType(Message, IMethodCallMessage)
            Dim Result As Object = Nothing
            If Method.MethodName = NameOf(IViewLoader.GetDialogView) Then Result = New TestView
            If Method.MethodName = NameOf(IViewLoader.GetFilesDialog) Then Result = New Dictionary(Of String, String) From {{Picked, Path.GetFileName(Picked)}}
            Return New ReturnMessage(Result, Nothing, 0, Method.LogicalCallContext, Method)
        End Function
    End Class

End Class
