' Loads the school LKs by awaiting the SchoolID_SchoolLK ensure-loaded routine.
Imports Tortenix.Xperios.Models

Partial Public Class ConsultationEventServiceTypeViewModel

#Region "LKs"


    Private Async Function LoadSchoolLKsAsync() As Task
        Await EnsureSchoolID_SchoolLKLoadedAsync()
    End Function

#End Region

End Class
