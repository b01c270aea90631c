Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels
Imports Xunit

' A consultation event's service type row, added on the event's card, against the data server's
' stand-in with the customer's database picked.
<Collection("LocalDatabase")>
Public Class ConsultationEventServiceTypeTests
    Inherits XperiosStandInTests

    Public Sub New()
        MyBase.New("cest", 710000)
    End Sub

    ''' <summary>
    ''' A row just added, with no school, group, event, study, teacher or service type linked yet:
    ''' the fields read from those lookups give their empty values.
    ''' </summary>
    <Fact>
    Public Async Function NewServiceTypeRowReadsTheFieldsOfItsUnlinkedLookupsAsEmpty() As Task
        Await PickDatabaseAsync()
        XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel = New DisplayContainerViewModel
        Dim Card As New ConsultationEventViewModel(Nothing, Nothing)
        Assert.True((Await Card.ProcessCommandAsync("AddRecord")).CommandProcessed)

        Dim Row = Card.AddConsultationEventServiceType()

        Assert.Equal(Guid.Empty, Row.SchoolID_SchoolType)
        Assert.Equal(0, CInt(Row.SchoolID_AlternativeTermBreak))
        Assert.Equal(0, Row.GroupID_Capacity)
        Assert.False(Row.TeacherID_QualifiedTeacher)
        Assert.Equal(Guid.Empty, Row.ServiceType_LedgerCode)
        Assert.Equal(Date.MinValue, Row.Study_StartDate)
        Assert.Equal(0D, Row.EventID_Cost)
    End Function

End Class
