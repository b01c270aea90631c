Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels
Imports Xunit

' 013's record card for a credit reason, on 043's record-card base: a model loaded into the card
' and its description changed there.
Public Class XperiosRecordCardTests

    <Fact>
    Public Sub ChangingAFieldOnACardChangesItsModelAndMarksItModified()
        Dim Model As New CreditReasonModel With {.CreditReason = Guid.NewGuid, .CreditReasonDsc = "Lesson cancelled"}
        Model.AcceptAllChanges()
        Dim Card As New CreditReasonViewModel
        Card.ItemModel = Model
        Card.Modified = False

        Card.CreditReasonDsc = "Teacher absent"

        Assert.Equal("Teacher absent", Model.CreditReasonDsc)
        Assert.Equal(DataEnums.ObjectStateEnum.Modified, Model.ObjectState)
        Assert.True(Card.Modified)
    End Sub

    ' A report generated from a design (013's InsightReport copied from the design report, as
    ' InsightDocumentReportViewModel.GenerateReportAsync makes it) holds its own copy of each field:
    ' setting the copy's hide-if-duplicated formula leaves the design's field as it was.
    <Fact>
    Public Sub AGeneratedReportFieldsHideIfDuplicatedIsItsOwn()
        Dim Design As New InsightReport(New InsightDocumentReportViewModel(Nothing))
        Dim Area As New SubArea(Design.Header)
        Design.Header.SubAreas.Add(Area)
        Dim Field As New DataField(Area, "PupilName", GetType(String), "ContactName")
        Area.DisplayObjects.Add(Field)

        Dim Generated As New InsightReport(Design)
        Dim Copied = CType(Generated.Header.SubAreas.Single().DisplayObjects.Single(), DataField)
        Copied.HideIfDuplicated.SetValue(True)

        Assert.True(Copied.HideIfDuplicated.DefaultValue)
        Assert.Same(Copied, Copied.HideIfDuplicated.ReportElement)
        Assert.False(Field.HideIfDuplicated.DefaultValue)
    End Sub

End Class
