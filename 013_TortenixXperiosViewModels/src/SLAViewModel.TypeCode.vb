Partial Public Class SLAViewModel

    ''' <summary>
    ''' The type code the bookings of this SLA's plans take (BookingViewModel.SetupTypeCode): T where
    ''' the business agrees its SLAs term by term (Configuration.TermlySLAs), Y where by the year.
    ''' </summary>
    Public ReadOnly Property SLATypeCode As String
        Get
            Return If(XperiosViewModel.CurrentConfiguration.TermlySLAs, "T", "Y")
        End Get
    End Property

End Class
