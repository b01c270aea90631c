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

End Class
