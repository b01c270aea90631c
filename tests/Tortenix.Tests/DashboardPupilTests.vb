Imports Xunit
Imports Tortenix.DataObject.Models

''' <summary>
''' V4 dashboard (006): the pupil client's checks before the pupil record card saves, and the merge
''' of a new pupil into the matching existing one.
''' </summary>
Public Class DashboardPupilTests

    Private Shared Function NewPupil(FirstName As String, LastName As String, DOB As Date?) As tblPupil
        Dim tblPupil As New tblPupil
        tblPupil.tblContact = New tblContact With {.FirstName = FirstName, .LastName = LastName, .DOB = DOB}
        Return tblPupil
    End Function

    <Fact>
    Public Sub ValidatePupil_AChildNeedsADateOfBirthAnAdultDoesNot()
        Using PupilClient As New Tortenix.Dashboard.Pupil(Nothing)
            Dim tblPupil = NewPupil("Ann", "Smith", Nothing)

            Assert.Equal("Please enter the pupil's date of birth", PupilClient.ValidatePupil(tblPupil, False, False))
            Assert.Equal("", PupilClient.ValidatePupil(tblPupil, False, True))
        End Using
    End Sub

    <Fact>
    Public Sub ValidatePupil_TickedEthnicGroupNeedsAGroup()
        Using PupilClient As New Tortenix.Dashboard.Pupil(Nothing)
            Dim tblPupil = NewPupil("Ann", "Smith", New Date(2015, 3, 1))

            Assert.Equal("Please select the pupil's ethnic group", PupilClient.ValidatePupil(tblPupil, True, False))
            tblPupil.EthnicGroup = Guid.NewGuid
            Assert.Equal("", PupilClient.ValidatePupil(tblPupil, True, False))
        End Using
    End Sub

    <Fact>
    Public Sub MergeAPupil_KeepsTheExistingPupilNoAndFillsOnlyBlanks()
        Using PupilClient As New Tortenix.Dashboard.Pupil(Nothing)
            Dim Existing = NewPupil("Ann", "Smith", New Date(2015, 3, 1))
            Existing.PupilNo = 1042
            Existing.MedicalNotes = "Asthma"
            Existing.DietaryNeeds = "None"
            Dim Entered = NewPupil("Ann", "Smith", New Date(2015, 3, 1))
            Entered.DietaryNeeds = "Vegetarian"

            Dim Merged = PupilClient.MergeAPupil(Existing, Entered)

            Assert.Same(Entered, Merged)
            Assert.Equal(1042, Merged.PupilNo)
            Assert.Equal("Asthma", Merged.MedicalNotes)
            Assert.Equal("Vegetarian", Merged.DietaryNeeds)
        End Using
    End Sub

End Class
