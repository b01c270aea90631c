Imports Tortenix.Models
Imports Tortenix.ViewModels
Imports Tortenix.Xperios.Core
Imports Xunit

' V5's record card for an area (049), on 043's record-card base: a model loaded into the card and
' its description changed there.
Public Class V5RecordCardTests

    <Fact>
    Public Sub ChangingAFieldOnAnAreaCardChangesItsModelAndMarksItModified()
        Dim Model As New AreaModel With {.Area = Guid.NewGuid, .AreaDsc = "North"}
        Model.AcceptAllChanges()
        Dim Card As New AreaViewModel
        Card.ItemModel = Model
        Card.Modified = False

        Card.AreaDsc = "North East"

        Assert.Equal("North East", Model.AreaDsc)
        Assert.Equal(DataEnums.ObjectStateEnum.Modified, Model.ObjectState)
        Assert.True(Card.Modified)
    End Sub

    <Fact>
    Public Sub AnEmptyDescriptionIsIgnoredByTheAreaCard()
        Dim Model As New AreaModel With {.Area = Guid.NewGuid, .AreaDsc = "North"}
        Model.AcceptAllChanges()
        Dim Card As New AreaViewModel
        Card.ItemModel = Model
        Card.Modified = False

        Card.AreaDsc = Nothing

        Assert.Equal("North", Model.AreaDsc)
        Assert.False(Card.Modified)
    End Sub

End Class
