Namespace DatasetRecord

    ''' <summary>
    ''' The parameter set for selecting a debtor's pupil activities for a hire.
    ''' HireManagerViewModel.LoadDebtorActivityAsync declares one and sets nothing on it, so it has no
    ''' members.
    ''' </summary>
    Public Class SPB_SelectPupilActivityForHire
    End Class

End Namespace
