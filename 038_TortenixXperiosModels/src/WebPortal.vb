''' <summary>
''' Builds the web portal base address from a live/test flag and a customer prefix.
''' </summary>
Public Class WebPortal
    Public Shared Function WebPortalAddress(LiveOrTest As String, CustomerPrefix As String) As String

        If LiveOrTest = "L" Then
            ' A Nothing prefix also equals "" here, so it gets the default live address.
            If CustomerPrefix = "" Then
                WebPortalAddress = String.Format("https://live.portal.example")
            Else
                WebPortalAddress = String.Format("https://{0}.portal.example", CustomerPrefix)
            End If
        Else
            WebPortalAddress = "https://test.portal.example"
        End If

    End Function
End Class
