Namespace Models

    ''' <summary>
    ''' A resource's status as the forms name it. The values are those that tblResource.ResourceStatus
    ''' stores (tblResource.ResourceStatusTypes): the order must stay.
    ''' </summary>
    Public Enum enumResourceStatus
        Available = 0
        InRepair = 1
        Disposed = 2
        HiredLoanedToPupil = 3
        HiredLoanedToSchoolForPupil = 4
        HiredLoanedToSchool = 5
        HiredLoanedToCentre = 6
        HiredLoanedToGroup = 7
        HiredLoanedToTeacher = 8
        HiredLoanedToOrganisation = 9
    End Enum

    ''' <summary>
    ''' The resource record card's names for the same stored statuses.
    ''' </summary>
    Public Class Resource
        Public Enum ResourceStatus
            Available = 0
            InRepair = 1
            Disposed = 2
            AtPupil = 3
            AtSchoolForPupil = 4
            AtSchool = 5
            AtCentre = 6
            Group = 7
            AtTeacher = 8
            AtOrganisation = 9
        End Enum
    End Class

End Namespace
