' Billing source kinds with fixed values that skip 2 and 5.
Namespace Models

    Public Enum SchoolBillingSourceType
        SchoolBilledPerPupil = 1
        SchoolBilledResourceHire = 3
        SchoolBilledBySchedule = 4
        Subsidy = 6
        SchoolBilledByDelivery = 7
        SchoolAdjustment = 8
        SchoolBilledCentreTuition = 9
    End Enum

End Namespace
