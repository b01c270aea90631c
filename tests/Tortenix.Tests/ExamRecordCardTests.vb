Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels
Imports Bootstrapper = Tortenix.Core.ViewModels.Bootstrapper
Imports Xunit

' An exam record's view model (ExamRecordViewModel) read as its card shows it.
<Collection("LocalDatabase")>
Public Class ExamRecordCardTests

    ''' <summary>
    ''' An exam record with no linked tuition applicant shows the applicant's amounts and flags as
    ''' empty: zero, False or the empty key, and a zero discount stays hidden in view mode.
    ''' </summary>
    <Fact>
    Public Sub AnExamRecordWithNoTuitionApplicantShowsItsApplicantFieldsEmpty()
        Dim IsDesignMode = Bootstrapper.IsDesignMode
        Bootstrapper.IsDesignMode = False
        Try
            Dim Record As New ExamRecordViewModel(Nothing, False, New ExamRecordModel)

            Assert.Equal(0D, Record.TuitionApplicant_Discount)
            Assert.Equal(String.Format("{0:c}", 0D), Record.TuitionApplicant_Discount_Formatted)
            Assert.False(Record.TuitionApplicant_Discount_Visible)
            Assert.Equal(0D, Record.TuitionApplicant_Bursary1Amt + Record.TuitionApplicant_Bursary2Amt)
            Assert.False(Record.TuitionApplicant_HireRequired)
            Assert.Equal(Guid.Empty, Record.TuitionApplicant_Activity)
        Finally
            Bootstrapper.IsDesignMode = IsDesignMode
        End Try
    End Sub

End Class
