Imports Tortenix.Models
Imports Xunit

' A V5 mail activity holds one item per address: each To recipient, then the blind and the carbon copies.
Public Class V5ModelTests

    <Fact>
    Public Sub PrepareMailMakesOneItemPerAddress()
        Dim Recipient As New CommunicationInfo With {.Email = "parent@school.test", .ContactID = Guid.NewGuid}
        Dim Copy As New CommunicationInfo With {.Email = "teacher@school.test", .ContactID = Guid.NewGuid}
        Dim Blind1 As New CommunicationInfo With {.Email = "office@school.test", .ContactID = Guid.NewGuid}
        Dim Blind2 As New CommunicationInfo With {.Email = "head@school.test", .ContactID = Guid.NewGuid}

        Dim Mail = ContactActivityModel.PrepareMail(Guid.NewGuid, "school@school.test",
            New List(Of CommunicationInfo) From {Recipient}, New List(Of CommunicationInfo) From {Copy},
            New List(Of CommunicationInfo) From {Blind1, Blind2}, "Term dates", "Plain", "<p>Html</p>", "", "")

        Assert.Equal(CByte(ContactActivityModel.ContactActivityTypeEnum.EmailSent), Mail.ContactActivityType)
        Assert.Equal("office@school.test;head@school.test", Mail.BCCMail)
        Assert.Equal("teacher@school.test", Mail.CCMail)
        Assert.Equal({"parent@school.test", "office@school.test", "head@school.test", "teacher@school.test"},
                     Mail.ContactActivityItemModels.Select(Function(i) i.ToAddress).ToArray())
        Assert.Equal({False, True, True, False}, Mail.ContactActivityItemModels.Select(Function(i) i.BCCopy).ToArray())
        Assert.Equal({False, False, False, True}, Mail.ContactActivityItemModels.Select(Function(i) i.CCopy).ToArray())
        Assert.All(Mail.ContactActivityItemModels, Sub(i) Assert.Equal(Mail.ContactActivity, i.ContactActivity))
        Assert.Equal(Recipient.ContactID.Value, Mail.ContactActivityItemModels(0).ContactID)
    End Sub

End Class
