''' <summary>
''' Builds a customer's web portal base address, choosing the live or the staging host.
''' </summary>
Public Class WebPortal
    Public Shared Function WebPortalAddress(LiveOrTest As String, CustomerPrefix As String) As String
        ' Only an exact "L" selects live, so "l", "T" or Nothing all give staging.
        If LiveOrTest = "L" Then
            ' A blank or Nothing prefix uses the shared live host, and any other prefix becomes
            ' the subdomain.
            If CustomerPrefix = "" Then
                Return String.Format("https://live.portal.example")
            Else
                Return String.Format("https://{0}.portal.example", CustomerPrefix)
            End If
        Else
            Return "https://portal-staging.example"
        End If
    End Function
End Class
