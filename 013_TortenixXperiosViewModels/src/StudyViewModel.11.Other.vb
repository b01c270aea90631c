Imports Microsoft.SqlServer.Management
Imports Tortenix.Xperios.Client.Extensions.UI
Imports Tortenix.Xperios.Client.Helpers.UI
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class StudyViewModel
    Public Overrides Async Function SetDefaultsAsync() As Task(Of Boolean)

        Dim replycontext = Await Me.SchoolTerm_AcademicYear.InitialiseLookupAsync
        ' The code is "S", then TermNo, then AcademicYearNo padded to two digits. For example,
        ' term 2 and year 5 give "S205", and term 2 and year 24 give "S224".
        Me.StudyCode = "S" & Me.TermNo & IIf(AcademicYearNo < 10, "0", "") & Me.AcademicYearNo

        Return True
    End Function


End Class
