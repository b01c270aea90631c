' Event data that carries one tblGovApplication record, handed in through the constructor and
' exposed as a settable property.
Imports Tortenix.DataObject.Models

Public Class GovApplication_EventArgs
    Inherits EventArgs

    Public Property m_tblGovApplication As tblGovApplication

    Public Sub New(ByVal tblGovApplication As tblGovApplication)
        m_tblGovApplication = tblGovApplication
    End Sub

End Class
